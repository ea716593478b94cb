/*
 * Updates a child's disability record with one DiscapacidadNinoDao call and returns the DAO's
 * boolean as the command result. The DAO is built on the command's connection and transaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System;

namespace BELDETOR.Command.Expediente
{
  public class ExpActualizaDiscapacidadNinoCmd : AbstractCmd
  {
    /// <summary>
    /// The constructor replaces this default instance, so the instance created here is never the
    /// one sent to the DAO.
    /// </summary>
    DiscapacidadesNinoDto discapacidadesninoDto = new DiscapacidadesNinoDto();
    public ExpActualizaDiscapacidadNinoCmd(DiscapacidadesNinoDto dtoDiscapacidadesNino)
    {
      discapacidadesninoDto = dtoDiscapacidadesNino;
      bIsEncrypted = true;
    }
    #region AbstractCmd Overrides
    protected override string GetName()
    {
      return "ExpActualizaDiscapacidadNinoCmd";
    }

    protected override String GetArgumentString()
    {
      return discapacidadesninoDto.ToString();
    }

    protected override Boolean IsTransactional()
    {
      return true;
    }

    protected override Boolean IsValidInput()
    {
      return true;
    }

    protected override Boolean PerformOperation()
    {
      Boolean bRes = false;
      DiscapacidadNinoDao dao = new DiscapacidadNinoDao(this.sqlConnection, this.sqlTransaction);
      bRes = dao.UPDATE_DISCAPACIDAD_NINO(discapacidadesninoDto);
      return bRes;
    }
    #endregion
  }
}
