/*
 * Updates a NinoResponsableDto record through NinoResponsableDao on the command's connection and
 * transaction. The DTO's ToString supplies the argument string.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System;

namespace BELDETOR.Command.Expediente
{
  public class ExpActualizarAutorizadoParentescoCmd : AbstractCmd
  {
    NinoResponsableDto ninoresponsabledto;

    public ExpActualizarAutorizadoParentescoCmd(NinoResponsableDto dto)
    {
      ninoresponsabledto = dto;
      bIsEncrypted = true;
    }
    #region AbstractCmd Overrides
    protected override string GetName()
    {
      return "ExpActualizarAutorizadoParentescoCmd";
    }

    protected override String GetArgumentString()
    {
      return ninoresponsabledto.ToString();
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
      NinoResponsableDao dao = new NinoResponsableDao(this.sqlConnection, this.sqlTransaction);
      // A false from the DAO makes the command fail without adding any validation error.
      bRes = dao.UPDATE_NINO_RESPONSABLE(ninoresponsabledto);
      return bRes;
    }
    #endregion
  }
}
