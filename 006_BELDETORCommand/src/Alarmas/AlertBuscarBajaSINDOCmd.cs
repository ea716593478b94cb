/*
 * Looks up the insured persons flagged for the SINDO-removal alarm and, when there is at least
 * one, resolves the delegation and locality descriptions for the caller. The query itself takes no
 * parameters. The input DTO is used only for its delegation and locality keys and for
 * GetArgumentString. PerformOperation fills the list and the two description fields, and the three
 * GetResult methods read those fields afterwards. Before PerformOperation has run, the list is
 * null and the descriptions are empty strings.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao;
using BELDETOR.Dto.Alarmas;

namespace BELDETOR.Command.Alarmas
{
  /// <summary>
  ///  ~Class	:  AlertBuscarBajaSINDOCmd
  ///  ~file 	:  AlertBuscarBajaSINDOCmd.cs
  /// </summary>
	public class AlertBuscarBajaSINDOCmd : AbstractCmd
	{
    #region Class Members
    #region Input
    /// <summary>
    /// Input DTO; only its sCveDelegacion and sCveLocalidad reach a DAO, and the alarm search does
    /// not read it.
    /// </summary>
    private AseguradoExtendedDto aseguradoExtendedDto;
    /// <summary>
    /// Filled by BuscarAlarmaBajaSINDO; stays null until PerformOperation has run.
    /// </summary>
    private List<AseguradoExtendedDto> listAsegurado;
   
    #endregion

    #region Output
    /// <summary>
    /// Start as empty strings and keep that value when there are no alarms or when a lookup finds
    /// no row.
    /// </summary>
    private string sDescDelegacion = "";
    private string sDescLocalidad = "";
    #endregion
    #endregion


    #region Public Methods

    public AlertBuscarBajaSINDOCmd(AseguradoExtendedDto dto)
    {
      this.aseguradoExtendedDto = dto;
      this.bIsEncrypted = true;
    }

		
    #endregion

		#region Protected Methods

		protected override string GetName()
		{
			return "AlertBuscarBajaSINDOCmd";
		}

		protected override string GetArgumentString()
		{
			return this.aseguradoExtendedDto.ToString();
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

      // The delegation and locality lookups run only when at least one alarm exists. Their return
      // values are ignored, so a missing description leaves "" and the command still returns true.
      if (this.BuscarAlarmaBajaSINDO())
      {
        BuscarDelegacion();
        BuscarLocalidad();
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
    /// Funcion para obtener las alarmas de baja SINDO
    /// </summary>
    /// <returns></returns>
    private bool BuscarAlarmaBajaSINDO()
    {
       bool result = true;

       AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);

       // Se somete la consulta
       this.listAsegurado = aseguradoDao.SEARCH_ALARMA_BAJA_SINDO();

       // A DAO result of null would throw here; an empty list makes the method return false.
       if (this.listAsegurado.Count > 0)
       {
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

      // The key comes from the input DTO, not from the alarm rows, so every row shares one
      // delegation description.
      delegacionDto.sCveDelegacion = this.aseguradoExtendedDto.sCveDelegacion;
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

      // The locality is looked up by the pair of delegation and locality keys, both taken from the
      // input DTO.
      localidadDto.sCveDelegacion = this.aseguradoExtendedDto.sCveDelegacion;
      localidadDto.sCveLocalidad = this.aseguradoExtendedDto.sCveLocalidad;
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
    /// Returns the list built by PerformOperation, which is empty when the command returned false.
    /// </summary>
    public List<AseguradoExtendedDto> GetResultBajaSINDO()
    {
      return this.listAsegurado;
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
