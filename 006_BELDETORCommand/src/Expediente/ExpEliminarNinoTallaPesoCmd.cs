using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase: ExpEliminarNinoTallaPesoCmd.cs
  /// Hereda: AbstractCmd.cs
  /// Propósito: Comando para eliminar un registro de Nino Talla Peso
  /// </summary>
  public class ExpEliminarNinoTallaPesoCmd : AbstractCmd
  {
    private NinoTallaPesoDto ninoTallaPesoDto;

    /// <summary>
    /// Constructor de la clase
    /// </summary>
    /// <param name="dto">Recibe como objeto un NinoTallaPesoDto</param>
    /// <returns>Sin Datos</returns>
    public ExpEliminarNinoTallaPesoCmd(NinoTallaPesoDto dto) { ninoTallaPesoDto = dto; bIsEncrypted = true; }

    //--------------------------------------------------------------------
    // Abstratos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpEliminarNinoTallaPesoCmd"; }

    /// <summary>
    /// Método que recupero la cadena de argumentos
    /// </summary>
    /// <returns>Retorna la cadena de argumentos</returns>
    protected override string GetArgumentString() { return ninoTallaPesoDto.ToString(); }



    /// <summary>
    /// Método que indica si se utilizara transaccionalidad.
    /// </summary>
    /// <returns>Retorna si el comando es transaccional true/false</returns>
    protected override bool IsTransactional() { return true; }


    /// <summary>
    /// Método para validar lo ingresado por el usuario.
    /// </summary>
    /// <returns>Retorna resultado de la validación true/false</returns>
    protected override bool IsValidInput()
    {
      bool bReturn = true;
      // Validation reads the database, so it relies on the command's connection objects at the
      // time IsValidInput is called.
      BitacoraEnviosDao bitEnvDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
      BitacoraEnviosDto bitEnvDto = new BitacoraEnviosDto();

      // Builds the month key from a four-digit year plus a two-digit month. Month 3 gives the year
      // followed by "03", and month 11 gives the year followed by "11".
      if(ninoTallaPesoDto.dFechaMedicion.Month < 10)
      {
        bitEnvDto.sMesInfo = ninoTallaPesoDto.dFechaMedicion.Year.ToString() + "0" + ninoTallaPesoDto.dFechaMedicion.Month.ToString();
      }
      else
      {
        bitEnvDto.sMesInfo = ninoTallaPesoDto.dFechaMedicion.Year.ToString() + ninoTallaPesoDto.dFechaMedicion.Month.ToString();
      }

      // A true answer means the month is closed. Deleting a measurement from a closed month is
      // refused.
      if(bitEnvDao.GET_ESTATUS_MES_ENVIO(bitEnvDto))
      {
        AddValidationError("No se pueden eliminar Registros de meses que ya han sido cerrados");
        bReturn = false;
      }


        return bReturn;
    }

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
      // The DAO's return value is not read. Success is reported whenever this call returns without
      // throwing.
      ninoTallaPesoDao.DELETE_NINO_TALLA_PESO(ninoTallaPesoDto);

      return bReturn;
    }
  }
}
