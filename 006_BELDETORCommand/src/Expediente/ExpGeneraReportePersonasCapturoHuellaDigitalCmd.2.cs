/*
 * Builds the list of people who captured a fingerprint in the given intake month. The month string
 * passed to the constructor serves as both the argument string and the only search parameter.
 * PerformOperation stores the DAO result, and callers read it with GetResult.
 */
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.Expediente
{
  public class ExpGeneraReportePersonasCapturoHuellaDigitalCmd : AbstractCmd
  {
    #region Atributos

    //Lista las personas que capturaron huella digital
    List<NinoExtendedDto> resultNinoExtendeDto;
    String _mesIngreso;

    #endregion

    #region Constructor
    public ExpGeneraReportePersonasCapturoHuellaDigitalCmd(String mesIngreso)
    {
      _mesIngreso = mesIngreso;
      bIsEncrypted = true;
    }
    #endregion

    #region AbstractCmd Methods Implementation
    protected override string GetName()
    {
      return "ExpGeneraReportePersonasCapturoHuellaDigitalCmd";
    }

    protected override String GetArgumentString()
    {
      return _mesIngreso;
    }

    protected override Boolean IsTransactional()
    {
      return false;
    }

    protected override Boolean IsValidInput()
    {
      return true;
    }

    protected override Boolean PerformOperation()
    {

      NinoDao dao = new NinoDao(this.sqlConnection, this.sqlTransaction);
      resultNinoExtendeDto = dao.SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR(_mesIngreso);
      return true;
    }

    #endregion //AbstractCmd Methods Implementation

    #region Methods
    /// <summary>
    /// Returns null until PerformOperation has run, because the field has no initializer.
    /// </summary>
    public List<NinoExtendedDto> GetResult()
    {       
      return resultNinoExtendeDto;
    }
    #endregion //Methods
  }
}
