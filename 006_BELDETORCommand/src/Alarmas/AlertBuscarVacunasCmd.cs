/*
 * Finds vaccination alarms for the criteria in the input vaccination-card DTO and, when there are
 * any, resolves the delegation and locality descriptions. PerformOperation first prepares the DTO
 * with VacunasOmitidas, then runs the search. It looks up the descriptions only on success. The
 * list and the descriptions are fields read by the three GetResult methods. VacunasOmitidas writes
 * to the caller's DTO, so the caller sees the changed sVacunasOmitidas afterwards.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Alarmas;

namespace BELDETOR.Command.Alarmas
{
  /// <summary>
  ///  ~Class	:  AlertBuscarVacunasCmd
  ///  ~file 	:  AlertBuscarVacunasCmd.cs
  /// </summary>
	public class AlertBuscarVacunasCmd : AbstractCmd
	{
    #region Class Members
    #region Input
    /// <summary>
    /// Both criteria and scratch space: VacunasOmitidas sets its sVacunasOmitidas before the DTO is
    /// handed to the DAO.
    /// </summary>
    private CartillaVacunacionExtendedDto cartillaVacunacionExtendedDto;
    /// <summary>
    /// Null until PerformOperation runs.
    /// </summary>
    private List<CartillaVacunacionExtendedDto> listCartillaVacunacion;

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

    public AlertBuscarVacunasCmd(CartillaVacunacionExtendedDto dto)
    {
      this.cartillaVacunacionExtendedDto = dto;
      this.bIsEncrypted = true;
    }

		
    #endregion

    #region Protected Methods

    protected override string GetName()
		{
			return "AlertBuscarVacunasCmd";
		}

    protected override string GetArgumentString()
    {
      return this.cartillaVacunacionExtendedDto.ToString();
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
      // This must run before the search, because SEARCH_ALARMA_VACUNAS receives the DTO with
      // sVacunasOmitidas already set.
      VacunasOmitidas();
      if (this.BuscarAlarmaVacunas())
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
    
    #region Private Methods

    #region Vacunas Omitidas
    private void VacunasOmitidas()
    {
      // alVacunasOmitidas must not be null. Only its first element is used; any further entries
      // are ignored.
      if (this.cartillaVacunacionExtendedDto.alVacunasOmitidas.Count > 0)
      {
            // For example, a list holding entries A and B sets sVacunasOmitidas to A's ToString()
            // value.
            this.cartillaVacunacionExtendedDto.sVacunasOmitidas = this.cartillaVacunacionExtendedDto.alVacunasOmitidas[0].ToString();
      }
      else
      {
        // An empty list clears the field to null rather than an empty string.
        this.cartillaVacunacionExtendedDto.sVacunasOmitidas = null;
      }
      
    }
    #endregion


    /// <summary>
    /// Funcion para obtener las alarmas de vacunas
    /// </summary>
    /// <returns></returns>
    private bool BuscarAlarmaVacunas()
    {
       bool result = true;

       CartillaVacunacionDao cartillaVacunacionDao = new CartillaVacunacionDao(this.sqlConnection, this.sqlTransaction);

       // Se somete la consulta
       this.listCartillaVacunacion = cartillaVacunacionDao.SEARCH_ALARMA_VACUNAS(this.cartillaVacunacionExtendedDto);

       // An empty result gives false and skips the description lookups.
       if (this.listCartillaVacunacion.Count > 0)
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

      // The key comes from the card DTO, so it is one description for all returned rows.
      delegacionDto.sCveDelegacion = this.cartillaVacunacionExtendedDto.sCveDelegacion;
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

      // The locality needs both keys from the card DTO.
      localidadDto.sCveDelegacion = this.cartillaVacunacionExtendedDto.sCveDelegacion;
      localidadDto.sCveLocalidad = this.cartillaVacunacionExtendedDto.sCveLocalidad;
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
    /// Returns the rows from the last search.
    /// </summary>
    public List<CartillaVacunacionExtendedDto> GetResultVacunas()
    {
      return this.listCartillaVacunacion;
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
