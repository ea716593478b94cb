using System.Collections.Generic;

using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;
using BELDETOR.Framework;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase:  ExpCargaPersonaAutorizadaComboCmd.cs
  /// Hereda: AbstractCmd.cs
  /// Propósito: Obtiene las personas autorizadas del niño.
  /// </summary>
  public class ExpCargaPersonaAutorizadaComboCmd : AbstractCmd
  {
    #region Variables Globales
    //--------------------------------------------------------------------
    // Declaración de Variables Externas al Método
    //--------------------------------------------------------------------

    //Salida
    private List<PersonaAutorizadaDto> listPersonaAutorizadaDto;
    #endregion


    #region Constructores

    /// <summary>
    /// Constructor de la clase
    /// </summary>
    public ExpCargaPersonaAutorizadaComboCmd()
    { 
      // No input DTO is taken, since the search below has no arguments.
      bIsEncrypted = true; 
    }
    #endregion

    //--------------------------------------------------------------------
    #region Metodos Abstractos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpCargaPersonaAutorizadaComboCmd"; }

    /// <summary>
    /// Método que recupero la cadena de argumentos
    /// </summary>
    /// <returns>Retorna la cadena de argumentos</returns>
    protected override string GetArgumentString() { return listPersonaAutorizadaDto.ToString(); }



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
      PersonaAutorizadaDao personaAutoDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);

      // The search has no arguments, so every caller gets the same set of rows for the current
      // data.
      listPersonaAutorizadaDto = personaAutoDao.SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO();

      // Success is set whatever the search returned. Only an exception from the DAO keeps this
      // line from being reached.
      bReturn = true;

      return bReturn;
    }
    #endregion

    #region GetResultados
    /// <summary>
    /// Método que regresa el listado de personas autorizadas
    /// </summary>
    /// <returns>List con los resultados de la consulta en la BD</returns>
    public List<PersonaAutorizadaDto> GetResult()
    {
      // Null before the command runs.
      return listPersonaAutorizadaDto;
    }
    #endregion
  }
}
