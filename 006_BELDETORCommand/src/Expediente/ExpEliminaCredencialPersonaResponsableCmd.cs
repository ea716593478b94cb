using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase    :   ExpEliminaCredencialPersonaResponsableCmd
  /// Hereda   :   AbstractCmd
  /// Proposito:   Comando que permite Eliminar credenciales responsables de una persona autorizada
  /// </summary>
  public class ExpEliminaCredencialPersonaResponsableCmd : AbstractCmd
  {
    /// <summary>
    /// Logged through GetArgumentString and passed to the DAO unchanged.
    /// </summary>
    private PersonaAutorizadaDto personaAutorizadaDto = null;
    /// <summary>
    /// variable para devolver el ok en la eliminación de la persona autoriazda
    /// </summary>
    private bool vreturn = false;

    /// <summary>
    /// Constructor del Comando ExpEliminaCredencialPersonaResponsableCmd
    /// </summary>
    /// <param name="dto"> Datasource</param>
    public ExpEliminaCredencialPersonaResponsableCmd(PersonaAutorizadaDto dto)
      : base()
    {
      bIsEncrypted = true;
      personaAutorizadaDto = dto;
    }

    /// <summary>
    /// Metodo que regresa el nombre de la clase
    /// </summary>
    protected override string GetName()
    {
      return "ExpEliminaCredencialPersonaResponsableCmd";
    }


    /// <summary>
    /// Metodo que se usa para recuperar la cadena de argumentos
    /// </summary>
    protected override string GetArgumentString()
    {
      return personaAutorizadaDto.ToString();
    }

    /// <summary>
    /// Metodo para indicar si una operación en transaccional
    /// </summary>
    protected override bool IsTransactional()
    {
      return true;
    }


    /// <summary>
    /// Metodo para validar lo ingresado por el usuario
    /// </summary>
    protected override bool IsValidInput()
    {
      return true;
    }



    /// <summary>
    /// Metodo que se usar para realizar la operación correspondiente
    /// </summary>
    protected override bool PerformOperation()
    {
      bool bReturn = false;
      PersonaAutorizadaDao personaAutorizadaDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
        
        // vreturn mirrors bReturn, so callers can read the outcome through GetResult once the
        // command has finished.
        if (personaAutorizadaDao.UPDATE_DELETE_PERSONA_AUTORIZADA(personaAutorizadaDto))
        {
          bReturn = true;
          vreturn = true;
        }
        else
        {
          // A validation error is recorded before returning false.
          AddValidationError("Ocurrió un error al intertar eliminar el registro.");
          bReturn = false;
          vreturn = false;
        }

      return bReturn;
    }

    /// <summary>
    /// Metodo que regresa el resultado de un bool para la validacion de personas autorizadas
    /// </summary>
    public bool GetResult()
    {
      // False until the command has run and the DAO has reported success.
      return vreturn;
    }

  }
}
