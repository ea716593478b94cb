using System.Collections.Generic;

using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase: ExpCargaParentescoCmd.cs
  /// Hereda: AbstractCmd.cs
  /// Propósito: Comando que realiza la consulta para obener los tipos de parentesco que tiene el niño
  /// </summary>
  public class ExpCargaParentescoCmd : AbstractCmd
  {
    /// <summary>
    /// Null until PerformOperation runs.
    /// </summary>
    private List<ParentescoDto> listParentescoDto;

    /// <summary>
    /// Constructor de la clase
    /// </summary>
    public ExpCargaParentescoCmd() {  }

    //--------------------------------------------------------------------
    // Abstratos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpCargaParentescoCmd"; }

    /// <summary>
    /// Método que recupero la cadena de argumentos
    /// </summary>
    /// <returns>Retorna la cadena de argumentos</returns>
    protected override string GetArgumentString() { return listParentescoDto.ToString(); }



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
      bool bReturn = false;
      ParentescoDao parentescoDao = new ParentescoDao(sqlConnection, sqlTransaction);

      // The search takes no input, so the result does not depend on any child.
      listParentescoDto = parentescoDao.SEARCH_PARENTESCO_PERSONA_AUTORIZADA();
      // Success is set whatever number of rows came back. Only an exception from the DAO keeps
      // this line from being reached.
      bReturn = true;

      return bReturn;
    }


    /// <summary>
    /// Método que regresa el listado de parentescos
    /// </summary>
    /// <returns>List con los resultados de la consulta en la BD</returns>
    public List<ParentescoDto> GetResult()
    {
      // Null if called before the command has run.
      return listParentescoDto;
    }
  }
}
