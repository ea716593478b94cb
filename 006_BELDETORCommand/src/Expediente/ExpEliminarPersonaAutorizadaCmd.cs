using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase     : ExpEliminarPersonaAutorizadaCmd
  /// Parent    : AbstractCmd.cs
  /// Proposito : Comando que permite eliminar una persona autorizada
  /// </summary>
  public class ExpEliminarPersonaAutorizadaCmd : AbstractCmd
  {
    private PersonaAutorizadaDto personaAutorizadaDto = null;

    /// <summary>
    /// Constructor del Comando ExpEliminarPersonaAutorizadaCmd
    /// </summary>
    /// <param name="dto"> Datasource</param>
    public ExpEliminarPersonaAutorizadaCmd(PersonaAutorizadaDto dto)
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
      return "ExpEliminarPersonaAutorizadaCmd";
    }


    /// <summary>
    /// Metodo que recupera los argumentos de la clase
    /// </summary>
    protected override string GetArgumentString()
    {
      return personaAutorizadaDto.ToString();
    }

    /// <summary>
    /// Metodo que indica si una operación es transaccional
    /// </summary>
    protected override bool IsTransactional()
    {
      return true;
    }


    /// <summary>
    /// Metodo que indica si la capacidad de la consulta es valida
    /// </summary>
    protected override bool IsValidInput()
    {
      return true;
    }

    /// <summary>
    /// Metodo que realiza la eliminación de la persona autorizada
    /// </summary>
    protected override bool PerformOperation()
    {
      bool bReturn = false;
      PersonaAutorizadaDao personaAutorizadaDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
        
        // A false result from the DAO adds a validation error and makes the command fail.
        // IsTransactional returns true for this change.
        if (personaAutorizadaDao.DELETE_PERSONA_AUTORIZADA(personaAutorizadaDto))
        {
          bReturn = true;
        }
        else
        {
          AddValidationError("Ocurrió un error al intertar eliminar el registro.");
          bReturn = false;
        }

      return bReturn;
    }

  }
}
