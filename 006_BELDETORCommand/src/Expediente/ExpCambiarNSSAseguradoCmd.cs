using BELDETOR.Dto;
using BELDETOR.Dao;


namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase: ExpCambiarNSSAseguradoCmd
  /// Hereda: AbstractCmd
  /// Propósito: Comando Para cambiar el Número de Seguridad Social del Asegurado
  /// </summary>
  public class ExpCambiarNSSAseguradoCmd : AbstractCmd
  {
    //--------------------------------------------------------------------
    // Variables Globales
    //--------------------------------------------------------------------
    private AseguradoDto aseguradoDto = new AseguradoDto();

    /// <summary>
    /// Constructor de la clase
    /// </summary>
    /// <param name="dto">Recibe como objeto un AseguradoDto</param>
    /// <returns>Sin Datos</returns>
    public ExpCambiarNSSAseguradoCmd(AseguradoDto dto) { aseguradoDto = dto; bIsEncrypted = true; }

    //--------------------------------------------------------------------
    // Abstratos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpCambiarNSSAseguradoCmd"; }

    /// <summary>
    /// Método que recupero la cadena de argumentos
    /// </summary>
    /// <returns>Retorna la cadena de argumentos</returns>
    protected override string GetArgumentString() { return aseguradoDto.ToString(); }



    /// <summary>
    /// Método que indica si se utilizara transaccionalidad.
    /// </summary>
    /// <returns>Retorna si el comando es transaccional true/false</returns>
    protected override bool IsTransactional() { return true; }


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
      // Stays false unless the DAO reports that the update succeeded.
      bool bReturn = false;

      // IsTransactional returns true for this change. The DAO receives the command's connection
      // and transaction objects.
      AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
      //Actualiza el NSS del asegurado
      bReturn = aseguradoDao.UPDATE_NSS_ASEGURADO(aseguradoDto);


      // The DAO's answer is returned unchanged, so a false from UPDATE_NSS_ASEGURADO is the only
      // failure signal here.
      return bReturn;
    }
  }
}
