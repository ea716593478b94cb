using System;

using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase: ExpCargaDatosNinoCmd.cs
  /// Hereda: AbstractCmd.cs
  /// Propósito: Comando Para obtener la ultima Talla, Peso que tiene registrado el menor,y descripcion de sala
  /// </summary>
  public class ExpCargaDatosNinoCmd : AbstractCmd
  {
    //--------------------------------------------------------------------
    // Declaración de Variables Externas al Método
    //--------------------------------------------------------------------
    //Entrada
    private NinoDto ninoDto;

    //Salidas
    private NinoExtendedDto resultNinosDto;//Obtine resultado de los pesos y tallas del niño
    /// <summary>
    /// Null until AsignaDescripcionSala runs and finds a room.
    /// </summary>
    private NumeroSalaDto resultNumSalaDto;//Obtiene la descripcion de la sala

    /// <summary>
    /// Reused as the room lookup key. Only sCveNumeroSala is written to it.
    /// </summary>
    private NumeroSalaDto numSalaDto = new NumeroSalaDto();


    /// <summary>
    /// Constructor de la clase
    /// </summary>
    /// <param name="dtoNino">Recibe como objeto un NinoDto</param>
    /// <returns>Sin Datos</returns>
    public ExpCargaDatosNinoCmd(NinoDto dtoNino) { ninoDto = dtoNino; bIsEncrypted = true;}

    //--------------------------------------------------------------------
    // Abstratos
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que regresa el nombre de la clase
    /// </summary>
    /// <returns>Retorna el nombre de la clase</returns>
    protected override string GetName() { return "ExpCargaDatosNinoCmd"; }

    /// <summary>
    /// Método que recupero la cadena de argumentos
    /// </summary>
    /// <returns>Retorna la cadena de argumentos</returns>
    protected override string GetArgumentString() { return ninoDto.ToString(); }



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


      

      // Order matters here. The room lookup reads sCveNumeroSala from the child record, so it runs
      // only after AsignaValoresMenor has found one.
      if (AsignaValoresMenor())
      {
        if (AsignaDescripcionSala())
        {
          bReturn = true;
        }
      }

      //Si al final de todo falla.. significa que el usuario tiene error con su ID
      if (!bReturn)
      {
        // The same message is added whether the child lookup or the room lookup failed.
        AddValidationError("El usuario tiene problemas con su ID.");
      }

      return bReturn;
    }

    /// <summary>
    /// Método que asigna valores del menor
    /// </summary>
    /// <returns>VDB -> True si se ejecutó la consulta con éxito.</returns>
    private bool AsignaValoresMenor()
    {
      bool bReturn = false;
      NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
      // A null result means no child data was found for the input, and the room step is then
      // skipped.
      resultNinosDto = ninoDao.GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR(ninoDto);

      if(resultNinosDto != null)
      {
        bReturn = true;
      }
      else
      {
        bReturn = false;
      }



      return bReturn;
    }

    /// <summary>
    /// Método que asigna la descripción de sala
    /// </summary>
    /// <returns>VDB -> True si se ejecutó la consulta con éxito.</returns>
    private bool AsignaDescripcionSala()
    {
      bool bReturn = false;
      NumeroSalaDao numSalaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);
      // Reads resultNinosDto without a null check. PerformOperation calls this only after
      // AsignaValoresMenor has returned true, which keeps that safe to rely on.
      numSalaDto.sCveNumeroSala = resultNinosDto.sCveNumeroSala;
      resultNumSalaDto = numSalaDao.GET_DESC_SALA_BY_CVE(numSalaDto);

      if(resultNumSalaDto != null)
      {
        bReturn= true;
      }
      else
      {
        bReturn = false;
      }


      return bReturn;
    }


    //--------------------------------------------------------------------
    //GetResults
    //--------------------------------------------------------------------
    /// <summary>
    /// Método que retorna el resulado de la consulta de ninos 
    /// </summary>
    /// <returns>VDB -> Retorna los datos del menor.</returns>
    public NinoExtendedDto GetResultNino()
    {
      return resultNinosDto;
    }

    /// <summary>
    /// Método que retorna el resulado de la descripcion de sala
    /// </summary>
    /// <returns>VDB -> Retorna una descripcion.</returns>
    public NumeroSalaDto GetResultNumSala()
    {
      // Null when the child lookup failed, because the room lookup is then never reached.
      return resultNumSalaDto;
    }
  }
}
