using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase    :   ExpBuscarValoracionMedicaCmd
  /// Hereda   :   AbstractCmd
  /// Proposito:   Comando que permite buscar la valoracion médica por CURP.
  /// </summary>
  public class ExpBuscarValoracionMedicaCmd : AbstractCmd
  {

    #region Variables Globales
    private UnidadMedicaExtendedDto unidadMedicaDto = null;
    /// <summary>
    /// Holds the result apart from the input DTO, so the caller's argument is not replaced by the
    /// search.
    /// </summary>
    private UnidadMedicaExtendedDto resultDto = null;
    #endregion

    #region Constructores
    /// <summary>
    /// Constructor del Comando ExpBuscarValoracionMedicaCmd
    /// </summary>
    /// <param name="dto"> Datasource con el arg de busqueda</param>
    public ExpBuscarValoracionMedicaCmd(UnidadMedicaExtendedDto dto)
      : base()
    {
      unidadMedicaDto = dto;
      bIsEncrypted = true;
    }
    #endregion

    #region Metodos Abstractos
    /// <summary>
    /// Metodo que regresa el nombre de la clase
    /// </summary>
    protected override string GetName() { return "ExpBuscarValoracionMedicaCmd"; }

    /// <summary>
    /// Metodo que recupera los argumentos de la clase
    /// </summary>
    protected override string GetArgumentString() { return unidadMedicaDto.ToString(); }

    /// <summary>
    /// Metodo para indicar si el comando es transaccional
    /// </summary>
    protected override bool IsTransactional() { return false; }

    /// <summary>
    /// Metodo para indicar si su capacidad es valida
    /// </summary>
    protected override bool IsValidInput()
    {
      return true;
    }

    /// <summary>
    /// Metodo para realizar la operación.
    /// </summary>
    protected override bool PerformOperation()
    {
      bool bReturn = true;

      UnidadMedicaDao unidadMedicaDao = new UnidadMedicaDao(sqlConnection, sqlTransaction);

      // A null result means no medical assessment matched. That makes the command fail.
      resultDto = unidadMedicaDao.GET_VALORACION_MEDICA(unidadMedicaDto);

      if (resultDto != null)
        bReturn = true;
      else
        bReturn = false;

      return bReturn;
    }
    #endregion

    #region GetResultados
    /// <summary>
    /// Regresa la valoración médica encontrada
    /// </summary>
    /// <returns> UnidadMedicaExtendedDto</returns>
    public UnidadMedicaExtendedDto GetResult()
    {
      // Null before the command runs, and also when nothing matched.
      return resultDto;
    }
    #endregion

  }
}
