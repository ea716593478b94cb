/*
 * Searches for weight and height alarm rows through NinoTallaPesoDao and keeps them for the
 * caller. PerformOperation delegates to BuscarAlarmaPesoTalla and returns true only when that
 * query found rows. GetResultPesoTalla returns that list. A second list, listRelMen, holds monthly
 * measurement-relation rows loaded by BuscarRelacionMensual. The input DTO is used only for
 * GetArgumentString.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Alarmas;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Alarmas
{
	/// <summary>
	///  ~Class	:  AlertBuscarPesoTallaCmd
	///  ~file 	:  AlertBuscarPesoTallaCmd.cs
	/// </summary>
	public class AlertBuscarPesoTallaCmd : AbstractCmd
	{
    #region Class Members
    #region Input
    /// <summary>
    /// Only read by GetArgumentString; the searches take no parameters.
    /// </summary>
    private NinoTallaPesoExtendedDto ninoTallaPesoExtendedDto;
    /// <summary>
    /// Null until BuscarAlarmaPesoTalla has run.
    /// </summary>
    private List<NinoTallaPesoExtendedDto> listNinoTallaPeso;
    /// <summary>
    /// Starts as an empty list rather than null, so GetResultRelacionM returns an empty list until
    /// BuscarRelacionMensual replaces it.
    /// </summary>
    private List<NinoTallaPesoExtendedDto> listRelMen = new List<NinoTallaPesoExtendedDto>();
    private List<NinoTallaPesoExtendedDto> listRelSem = new List<NinoTallaPesoExtendedDto>();
    #endregion

    #region Output
    #endregion
    #endregion


    #region Public Methods

    public AlertBuscarPesoTallaCmd(NinoTallaPesoExtendedDto dto)
    {
      this.ninoTallaPesoExtendedDto = dto;
      this.bIsEncrypted = true;
    }

		
    #endregion

		#region Protected Methods

    protected override string GetName()
		{
			return "AlertBuscarPesoTallaCmd";
		}

		protected override string GetArgumentString()
		{
			return this.ninoTallaPesoExtendedDto.ToString();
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
      
      // The command's success equals whether the weight and height search found rows.
      result = this.BuscarAlarmaPesoTalla();

      return result;
		}


    #endregion
    #region Internal Methods
    #endregion
    #region Private Methods

    /// <summary>
    /// Replaces listRelMen with the DAO result and returns true when that result has at least one
    /// row.
    /// </summary>
    private bool BuscarRelacionMensual()
    {
      bool result = false;

      NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(this.sqlConnection, this.sqlTransaction);

      // Se somete la consulta
      this.listRelMen = ninoTallaPesoDao.SEARCH_RELACION_MEN_MEDICION();

      if (this.listRelMen.Count > 0)
        result = true;

      return result;
    }


    /// <summary>
    /// Funcion para obtener las alarmas de peso y talla
    /// </summary>
    /// <returns></returns>
    private bool BuscarAlarmaPesoTalla()
    {
       bool result = true;

       NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(this.sqlConnection, this.sqlTransaction);

       // Se somete la consulta
       this.listNinoTallaPeso = ninoTallaPesoDao.SEARCH_ALARMA_PESO_TALLA();

       // An empty result gives false.
       if (this.listNinoTallaPeso.Count > 0)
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
    /// Returns the rows loaded by BuscarAlarmaPesoTalla.
    /// </summary>
    public List<NinoTallaPesoExtendedDto> GetResultPesoTalla()
    {
      return this.listNinoTallaPeso;
    }

    public List<NinoTallaPesoExtendedDto> GetResultRelacionM()
    {
      return this.listRelMen;
    }
    #endregion
  }
}
