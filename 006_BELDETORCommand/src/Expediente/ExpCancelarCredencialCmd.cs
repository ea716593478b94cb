using System.Data.SqlClient;
using Microsoft.VisualBasic;

using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase: ExpCancelarCredencialCmd
  /// Hereda: AbstractCmd
  /// Propósito: Comando para cancelar la credencial
  /// </summary>
  public class ExpCancelarCredencialCmd : AbstractCmd
  {
    //--------------------------------------------------------------------
    // Variables Globales
    //--------------------------------------------------------------------
    private CredencialDto credencialDto;

    /// <summary>
    /// Constructor de la clase
    /// </summary>
    /// <param name="dto">Recibe como objeto un CredencialDto</param>
    /// <returns>Sin Datos</returns>
    public ExpCancelarCredencialCmd(CredencialDto dto) { credencialDto = dto; bIsEncrypted = true; }

    //--------------------------------------------------------------------
    // Abstratos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpCancelarCredencialCmd"; }

    /// <summary>
    /// Método que recupero la cadena de argumentos
    /// </summary>
    /// <returns>Retorna la cadena de argumentos</returns>
    protected override string GetArgumentString() { return credencialDto.ToString(); }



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
      // Starts true and is never changed. Success is reported whenever UPDATE_CREDENCIAL returns
      // without throwing.
      bool bReturn = true;

      // IsTransactional returns true for this update. The DAO is given the command's connection
      // and transaction objects.
      CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
      //Actualiza la credencial
      credencialDao.UPDATE_CREDENCIAL(credencialDto);

      return bReturn;
    }

  }
}
