/*
 * Finds attendance records that have no exit registered, for the criteria in the input DTO. When
 * any are found, it also resolves the delegation and locality descriptions. BuscarSinSalidas
 * chooses between two DAO queries depending on whether the input marks a room closing.
 * PerformOperation then runs the two description lookups only on success. The list and both
 * descriptions are fields that the three GetResult methods read after PerformOperation.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao;
using BELDETOR.Common.Resources;
using BELDETOR.Dto.Alarmas;

namespace BELDETOR.Command.Alarmas
{
  /// <summary>
  ///  ~Class	:  AlertBuscarSinSalidasCmd
  ///  ~file 	:  AlertBuscarSinSalidasCmd.cs
  /// </summary>
	public class AlertBuscarSinSalidasCmd : AbstractCmd
	{
    #region Class Members
    #region Input
    /// <summary>
    /// Supplies the search criteria, the iConsecutivo that chooses the query, and the delegation
    /// and locality keys.
    /// </summary>
    private AsistenciaExtendedDto asistenciaExtendedDto;
    /// <summary>
    /// Null until PerformOperation runs.
    /// </summary>
    private List<AsistenciaExtendedDto> listSinSalidas;
    #endregion

    #region Output
    /// <summary>
    /// Stay empty when nothing is found or a lookup returns no row.
    /// </summary>
    private string sDescDelegacion = "";
    private string sDescLocalidad = "";
    #endregion
    #endregion
    #region Public Methods

    public AlertBuscarSinSalidasCmd(AsistenciaExtendedDto dto)
    {
      this.asistenciaExtendedDto = dto;
      this.bIsEncrypted = true;
    }

		
    #endregion

		#region Protected Methods

		protected override string GetName()
		{
			return "AlertBuscarSinSalidasCmd";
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

      // The return values of the lookups are ignored, so a missing description does not turn the
      // result into false.
      if (this.BuscarSinSalidas())
      {
        this.BuscarDelegacion();
        this.BuscarLocalidad();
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
    /// Funcion para obtener las asistencias sin salida
    /// </summary>
    /// <returns></returns>
    private bool BuscarSinSalidas()
    {
       bool result = true;

       AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);

       // An input whose iConsecutivo equals ConsecutivosAsistencia.CIERRE_SALA uses the
       // room-closing variant of the query. Any other value uses the general query.
       if (this.asistenciaExtendedDto.iConsecutivo == (int)ConsecutivosAsistencia.CIERRE_SALA)
       {
        this.listSinSalidas = asistenciaDao.SEARCH_ALARMA_SIN_SALIDAS_CIERRE(this.asistenciaExtendedDto);
       }
       else
       {
        this.listSinSalidas = asistenciaDao.SEARCH_ALARMA_SIN_SALIDAS(this.asistenciaExtendedDto);
       }
        
       //Se somete la consulta

       if (this.listSinSalidas.Count > 0)
       {
          // Set when the chosen query returned at least one row; the initial true is always
          // overwritten.
          result = true;
       }
       else
       {
         result = false;
       }

       return result;
    }

    private bool BuscarDelegacion()
    {
      bool result = false;
      DelegacionDao delegacionDao = new DelegacionDao(this.sqlConnection, this.sqlTransaction);
      DelegacionDto delegacionDto = new DelegacionDto();

      // The delegation key comes from the input DTO, not from the attendance rows found.
      delegacionDto.sCveDelegacion = this.asistenciaExtendedDto.sCveDelegacion;
      delegacionDto = delegacionDao.GET_DELEGACION(delegacionDto);
      if (delegacionDto != null)
      {
        this.sDescDelegacion = delegacionDto.sDescripcion;
        result = true;
      }
      else
      {
        result = false;
      }

      return result;
    }

    private bool BuscarLocalidad()
    {
      bool result = false;
      LocalidadDao localidadDao = new LocalidadDao(this.sqlConnection, this.sqlTransaction);
      LocalidadDto localidadDto = new LocalidadDto();

      // The locality is identified by both the delegation and the locality keys.
      localidadDto.sCveDelegacion = this.asistenciaExtendedDto.sCveDelegacion;
      localidadDto.sCveLocalidad = this.asistenciaExtendedDto.sCveLocalidad;
      localidadDto = localidadDao.GET_LOCALIDAD(localidadDto);
      if (localidadDto != null)
      {
        this.sDescLocalidad = localidadDto.sDescripcion;
        result = true;
      }
      else
      {
        result = false;
      }

      return result;
    }

    /// <summary>
    /// Returns the rows from whichever of the two queries ran.
    /// </summary>
    public List<AsistenciaExtendedDto> GetResultSinSalidas()
    {
      return this.listSinSalidas;
    }

    public string GetResultDelegacion()
    {
      return this.sDescDelegacion;
    }

    public string GetResultLocalidad()
    {
      return this.sDescLocalidad;
    }
    #endregion
  }
}
