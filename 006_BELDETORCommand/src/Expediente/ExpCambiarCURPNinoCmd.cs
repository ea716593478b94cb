using System.Data.SqlClient;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase    : ExpCambiarCURPNinoCmd.cs
  /// Hereda   : AbstractCmd.cs
  /// Propósito: Comando para el cambio de CURP de un Niño
  /// </summary>
  public class ExpCambiarCURPNinoCmd : AbstractCmd
  {
    #region Variables Globales
    /// <summary>
    /// Variables globales
    /// </summary>
    private NinoExtendedDto ninoDto = null;

    #endregion

    #region Constructores

    /// <summary>
    /// Constructor del Comando
    /// </summary>
    /// <param name="dto"> Datasource</param>
    public ExpCambiarCURPNinoCmd(NinoExtendedDto dto)
      : base()
    {
      // The same DTO is logged through GetArgumentString and passed to the update, so it must be
      // set before the command runs.
      ninoDto = dto;
      bIsEncrypted = true;
    }
    #endregion

    #region Metodos Abstractos
    /// <summary>
    /// Metodo que regresa el nombre de la clase
    /// </summary>
    protected override string GetName() { return "ExpCambiarCURPNinoCmd"; }

    /// <summary>
    /// Metodo que recupera los argumentos de la clase
    /// </summary>
    protected override string GetArgumentString() { return ninoDto.ToString(); }

    /// <summary>
    /// Metodo que indica si una comando es transaccional
    /// </summary>
    protected override bool IsTransactional() { return true; }

    /// <summary>
    /// Metodo que indica si la capacidad es valida
    /// </summary>
    protected override bool IsValidInput()
    {
      return true;
    }

    /// <summary>
    /// Metodo que realiza la operación de la consulta
    /// </summary>
    protected override bool PerformOperation()
    {
      bool bReturn = false;

      NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);

      // The command's outcome is exactly the DAO's return value. IsTransactional returns true for
      // this change.
      bReturn = ninoDao.UPDATE_CURP_NINO(ninoDto);

      return bReturn;
    }
    #endregion
  }
}
