using System.Collections.Generic;

using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase: ExpCargaDatosNinoAseguradoCmd.cs
  /// Hereda: AbstractCmd.cs
  /// Propósito: Comando que realiza la consulta para obener los datos de un Niño y los últimos registros de Examenes Medicos
  /// </summary>
  public class ExpCargaDatosNinoAseguradoCmd : AbstractCmd
  {
    //--------------------------------------------------------------------
    // Declaración de Variables Externas al Método
    //--------------------------------------------------------------------
    //Entrada
    private ExamenMedicoDto examenMedDto;

    //Salida
    private List<BELDETOR.Dto.Inscripcion.NinoExtendedDto> listNinoExtendedDto;
    /// <summary>
    /// Only filled when exactly one insured child matches. Otherwise it stays null.
    /// </summary>
    private List<ExamenMedicoExtendedDto> listExamenMedicoDto;

    /// <summary>
    /// Constructor de la clase
    /// </summary>
    /// <param name="dto">Recibe como objeto un ExamenMedicoDto</param>
    /// <returns>Sin Datos</returns>
    public ExpCargaDatosNinoAseguradoCmd(ExamenMedicoDto dto) { examenMedDto = dto; bIsEncrypted = true; }

    //--------------------------------------------------------------------
    // Abstratos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpCargaDatosNinoAseguradoCmd"; }

    /// <summary>
    /// Método que recupero la cadena de argumentos
    /// </summary>
    /// <returns>Retorna la cadena de argumentos</returns>
    protected override string GetArgumentString() { return examenMedDto.ToString(); }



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
      ExamenMedicoDao examenMedDao = new ExamenMedicoDao(sqlConnection, sqlTransaction);

      // The same input DTO drives both this search and the exam search below.
      listNinoExtendedDto = examenMedDao.SEARCH_NINO_ASEGURADO_BY_CURP_NINO(examenMedDto);

      // If no child or several children match, the command fails, and the exam search is then not
      // run.
      if(listNinoExtendedDto.Count == 1)
      {
        listExamenMedicoDto = examenMedDao.SEARCH_EXAMEN_MEDICO_BY_CURP_NINO(examenMedDto);
        // Success is set whether or not any exams were found.
        bReturn = true;
      }

      return bReturn;
    }


    /// <summary>
    /// Método que regresa el listado de niños asegurados
    /// </summary>
    /// <returns>List con los resultados de la consulta en la BD</returns>
    public List<BELDETOR.Dto.Inscripcion.NinoExtendedDto> GetResultNinoExtended()
    {
      // After a failed run this may hold zero entries or several.
      return listNinoExtendedDto;
    }

    /// <summary>
    /// Método que regresa el listado de exámenes médicos
    /// </summary>
    /// <returns>List con los resultados de la consulta en la BD</returns>
    public List<ExamenMedicoExtendedDto> GetResultExamenMedico()
    {
      // Null unless exactly one child matched.
      return listExamenMedicoDto;
    }
  }
}
