using System.Collections.Generic;
using System.Data.SqlClient;
using Microsoft.VisualBasic;


using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase: ExpBuscarVacunaCmd
  /// Hereda: AbstractCmd
  /// Propósito: Comando Para cargar la información de la vacuna de acuerdo al tipo de vacuna
  /// </summary>
  public class ExpBuscarVacunaCmd : AbstractCmd
  {
    //objeto dto
    private VacunaDto vacunaDto;
    /// <summary>
    /// Stays null until PerformOperation runs. After that it holds exactly what the vaccine search
    /// returned.
    /// </summary>
    private List<VacunaDto> listVacunaDto;


    /// <summary>
    /// Constructor de la clase
    /// </summary>
    /// <param name="dto">Recibe como objeto un VacunaDto</param>
    /// <returns>Sin Datos</returns>
    public ExpBuscarVacunaCmd(VacunaDto dto) { vacunaDto = dto; }

    //--------------------------------------------------------------------
    // Abstratos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpBuscarVacunaCmd"; }

    /// <summary>
    /// Método que recupero la cadena de argumentos
    /// </summary>
    /// <returns>Retorna la cadena de argumentos</returns>
    protected override string GetArgumentString() { return vacunaDto.ToString(); }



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
      // This is always true. The command succeeds whether the search finds many vaccines, none, or
      // returns null, so callers judge the outcome from GetResultVacunas.
      bool bReturn = true;

      VacunaDao vacunaDao = new VacunaDao(sqlConnection, sqlTransaction);

      //Recupero los datos de la consulta
      listVacunaDto = vacunaDao.SEARCH_VACUNA_POR_TIPO(vacunaDto);

      return bReturn;
    }

    /// <summary>
    /// Metodo que regresa el listado de las vacunas encontradas
    /// </summary>
    /// <returns>Lista de las vacunas encontradas</returns>
    public List<VacunaDto> GetResultVacunas()
    {
      // Returns null if called before the command has run.
      return listVacunaDto;
    }
  }
}
