using System.Data.SqlClient;
using Microsoft.VisualBasic;


using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase     : ExpBuscarPersonaAutorizadaClaveCmd
  /// Parent    : AbstractCmd.cs
  /// Proposito : Comando que permite buscar una persona autorizada por su clave
  /// </summary>
  public class ExpBuscarPersonaAutorizadaClaveCmd : AbstractCmd
  {
    private PersonaAutorizadaDto personaAutorizadaDto = null;
    /// <summary>
    /// Holds the search result apart from the input DTO.
    /// </summary>
    PersonaAutorizadaDto resultPersonaAutorizadaDto = null;

    /// <summary>
    /// Constructor del Comando ExpBuscarPersonaAutorizadaClaveCmd
    /// </summary>
    /// <param name="dto"> Datasource</param>
    public ExpBuscarPersonaAutorizadaClaveCmd(PersonaAutorizadaDto dto)
      : base()
    {
      personaAutorizadaDto = dto;
      bIsEncrypted = true;
    }

    /// <summary>
    /// Metodo que regresa el nombre de la clase
    /// </summary>
    protected override string GetName()
    {
      return "ExpBuscarPersonaAutorizadaClaveCmd";
    }

    /// <summary>
    /// Metodo que regresa el argunento de la clase
    /// </summary>
    protected override string GetArgumentString()
    {
      return personaAutorizadaDto.ToString();
    }

    /// <summary>
    /// Metodo que indica si una operacion en transaccional
    /// </summary>
    protected override bool IsTransactional()
    {
      return false;
    }

    /// <summary>
    /// Metodo que indica si la capacidad es válida
    /// </summary>
    protected override bool IsValidInput()
    {
      return true;
    }

    /// <summary>
    /// Métodos que indica la operacion a realizar
    /// </summary>
    protected override bool PerformOperation()
    {
      // This is always true. Finding no match does not count as a failure here, so callers must
      // check GetResultPersonaAutorizada.
      bool bReturn = true;
      PersonaAutorizadaDao personaAutorizadaDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
      resultPersonaAutorizadaDto = personaAutorizadaDao.SEARCH_PERSONA_AUTORIZADA_BY_CLAVE(personaAutorizadaDto);
      return bReturn;
    }

    /// <summary>
    /// Metodo que regresa el resultado de una búsqueda por clave (id) de la persona autorizada
    /// </summary>
    /// <returns>dto con el resultado</returns>
    public PersonaAutorizadaDto GetResultPersonaAutorizada()
    {
      // Null before the command runs. After it, this holds whatever the DAO returned.
      return resultPersonaAutorizadaDto;
    }
  }
}
