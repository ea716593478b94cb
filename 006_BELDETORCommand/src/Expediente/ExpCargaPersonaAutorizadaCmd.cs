using System.Collections.Generic;

using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;
using BELDETOR.Framework;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase:  ExpCargaPersonaAutorizadaCmd.cs
  /// Hereda: AbstractCmd.cs
  /// Propósito: Obtiene las personas autorizadas del niño.
  /// </summary>
  public class ExpCargaPersonaAutorizadaCmd : AbstractCmd
  {
    //--------------------------------------------------------------------
    // Declaración de Variables Externas al Método
    //--------------------------------------------------------------------
    //Entrada
    private PersonaAutorizadaDto personaAutoDto;

    //Salida
    private List<PersonaAutorizadaExtendedDto> listPersonaAutorizadaExtendedDto;

    /// <summary>
    /// Constructor de la clase
    /// </summary>
    /// <param name="dto">Recibe como objeto un PersonaAutorizadaDto</param>
    /// <returns>Sin Datos</returns>
    public ExpCargaPersonaAutorizadaCmd(PersonaAutorizadaDto dto) { personaAutoDto = dto; bIsEncrypted = true; }

    //--------------------------------------------------------------------
    // Abstratos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpCargaPersonaAutorizadaCmd"; }

    /// <summary>
    /// Método que recupero la cadena de argumentos
    /// </summary>
    /// <returns>Retorna la cadena de argumentos</returns>
    protected override string GetArgumentString() { return personaAutoDto.ToString(); }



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

      // The list is exposed exactly as the DAO returns it, with no filtering or copy.
      listPersonaAutorizadaExtendedDto = personaAutoDao.SEARCH_PERSONA_AUTORIZADA_BY_CURP(personaAutoDto);

      // Success does not depend on how many authorised people were found.
      bReturn = true;

      return bReturn;
    }


    /// <summary>
    /// Método que regresa el listado de personas autorizadas
    /// </summary>
    /// <returns>List con los resultados de la consulta en la BD</returns>
    public List<PersonaAutorizadaExtendedDto> GetResult()
    {
      // Null before the command runs.
      return listPersonaAutorizadaExtendedDto;
    }
  }
}
