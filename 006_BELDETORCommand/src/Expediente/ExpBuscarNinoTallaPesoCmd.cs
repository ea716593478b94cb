using System.Collections.Generic;
using System.Data.SqlClient;
using Microsoft.VisualBasic;


using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase: ExpBuscarNinoTallaPesoCmd.cs
  /// Hereda: AbstractCmd.cs
  /// Propósito: Carga los registros de talla y peso y la información del niño.
  /// </summary>
  public class ExpBuscarNinoTallaPesoCmd : AbstractCmd
  {
    private NinoTallaPesoDto ninoTallaPesoDto;
    private NinoExtendedDto ninoDto;
    /// <summary>
    /// The empty list is only a starting value. PerformOperation replaces it with whatever list the
    /// DAO returns.
    /// </summary>
    private List<NinoTallaPesoDto> listNinoTallaPesoDto = new List<NinoTallaPesoDto>();


    /// <summary>
    /// Constructor de la clase
    /// </summary>
    /// <param name="dto">Recibe como objeto un NinoTallaPesoDto</param>
    /// <returns>Sin Datos</returns>
    public ExpBuscarNinoTallaPesoCmd(NinoTallaPesoDto dto) { ninoTallaPesoDto = dto; bIsEncrypted = true; }

    //--------------------------------------------------------------------
    // Abstractos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpBuscarNinoTallaPesoCmd"; }

    /// <summary>
    /// Método que recupero la cadena de argumentos
    /// </summary>
    /// <returns>Retorna la cadena de argumentos</returns>
    protected override string GetArgumentString() { return ninoTallaPesoDto.ToString(); }



    /// <summary>
    /// Método que indica si se utilizara transaccionalidad.
    /// </summary>
    /// <returns>Retorna si el comando es transaccional true/false</returns>
    protected override bool IsTransactional() { return false; }


    /// <summary>
    /// Método para validar lo ingresado por el usuario.
    /// </summary>
    /// <returns>Retorna resultado de la validación true/false</returns>
    protected override bool IsValidInput() { return true; }

    //--------------------------------------------------------------------
    // Perform
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que ejecuta la operación
    /// </summary>
    /// <returns>Retorna si la operación se ejecuto con True o False</returns>
    protected override bool PerformOperation()
    {
      bool bReturn = true;

      NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(sqlConnection, sqlTransaction);

      //Recupero los datos de la consulta
      listNinoTallaPesoDto = ninoTallaPesoDao.SEARCH_NINO_TALLA_PESO_POR_CURP(ninoTallaPesoDto);

      //Si no existe error
      if (listNinoTallaPesoDto.Count >= 0)//Obtengo los detalles de la consulta
      {
        // The command's result rests on whether the child record is found. An empty list of
        // measurements still ends in success.
        if (obtieneDatosNino()) { bReturn = true; }
        else { bReturn = false; }
      }
      else { bReturn = false; }

      return bReturn;
    }


    /// <summary>
    /// Método que carga los datos del niño
    /// </summary>
    private bool obtieneDatosNino()
    {
      bool bReturn = true;

      NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);

      // A fresh NinoDto carrying only the CURP is used as the lookup key, so no other field of the
      // input affects this search.
      NinoDto dto = new NinoDto();
      dto.sCURPNino = ninoTallaPesoDto.sCURPNino;

      // The DAO result replaces the key object. A null result means no child has that CURP.
      dto = ninoDao.GET_NINO_BY_CURP(dto);

      if (dto != null)
      {
        // The status and room descriptions are read only after the record is known to exist, and
        // both use the returned record as their key.
        ninoDto = new NinoExtendedDto(dto);

        ninoDto.sDescEstatus = ninoDao.GET_DESCESTATUS_BY_CURP(dto);
        ninoDto.sDescSala = ninoDao.GET_DESCSALA_BY_CURP(dto);

      }



      else { bReturn = false; }

      return bReturn;
    }

    /// <summary>
    /// Metodo que regresa el listado encontrado
    /// </summary>
    /// <returns>Lista con los registros de talla y peso</returns>
    public List<NinoTallaPesoDto> GetResult()
    {
      return listNinoTallaPesoDto;
    }


    /// <summary>
    /// Método que retorna datos del niño
    /// </summary>
    public NinoExtendedDto GetResultDatosNino()
    {
      // Null when the child was not found or the command has not run.
      return ninoDto;
    }
  }
}
