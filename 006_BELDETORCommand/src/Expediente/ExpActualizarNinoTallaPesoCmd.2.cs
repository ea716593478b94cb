/*
 * Updates a child's height and weight record through NinoTallaPesoDao, using the DTO given to the
 * constructor. The DAO runs on the command's connection and transaction, and the DTO's ToString
 * supplies the argument string.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System;

namespace BELDETOR.Command.Expediente
{
  public class ExpActualizarNinoTallaPesoCmd : AbstractCmd
  {
    NinoTallaPesoDto ninoTallaPesoDto;

    public ExpActualizarNinoTallaPesoCmd(NinoTallaPesoDto dto)
    {
      ninoTallaPesoDto = dto;
      bIsEncrypted = true;
    }

    #region AbstractCmd Overrides
    protected override string GetName()
    {
      return "ExpActualizarNinoTallaPesoCmd";
    }

    protected override String GetArgumentString()
    {
      return ninoTallaPesoDto.ToString();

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
      Boolean bRes = true;
      NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(this.sqlConnection, this.sqlTransaction);
      ninoTallaPesoDao.UPDATE_NINO_TALLA_PESO(ninoTallaPesoDto);
      return bRes;
    }
    #endregion
  }
}
