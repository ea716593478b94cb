/*
 * Asks UnidadDao whether service continuity is valid and stores the answer for GetResult.
 * PerformOperation itself always returns true, so the outcome reaches the caller only through
 * GetResult. GetResult reports false until the command has run.
 */
using BELDETOR.Dao;
using System;

namespace BELDETOR.Command.Inicio
{
  public class InicioValidaContinuidadServicioCmd : AbstractCmd
  {
    private Boolean validoContinuidadServicio = false;

    public InicioValidaContinuidadServicioCmd()
    {
      bIsEncrypted = true;
    }

    #region AbstractCmd Methods Implementation

    protected override string GetName()
    {
      return "InicioValidaContinuidadServicioCmd";
    }

    protected override String GetArgumentString()
    {
      // The command takes no input, so there is no argument text.
      return null;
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

      UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);
      validoContinuidadServicio = unidadDao.GET_VALIDA_CONTINUIDAD_SERVICIO();

      return true;
    }

    #endregion //AbstractCmd Methods Implementation

    #region Methods
    public Boolean GetResult()
    {
      return validoContinuidadServicio;
    }
    #endregion //Methods

  }
}
