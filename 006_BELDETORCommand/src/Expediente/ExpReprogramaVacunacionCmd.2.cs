/*
 * Reschedules a vaccine on a vaccination record with one transactional CartillaVacunacionDao
 * update. The record comes from the DTO given to the constructor.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System;

namespace BELDETOR.Command.Expediente
{
  public class ExpReprogramaVacunacionCmd : AbstractCmd
  {
    CartillaVacunacionDto cartillaVacunacionDto;

    public ExpReprogramaVacunacionCmd(CartillaVacunacionDto dto)
    {
      cartillaVacunacionDto = dto;
      bIsEncrypted = true;
    }

    #region AbstractCmd Overrides
    protected override string GetName()
    {
      return "ExpReprogramaVacunacionCmd";
    }

    protected override String GetArgumentString()
    {
      return cartillaVacunacionDto.ToString();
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

      CartillaVacunacionDao dao = new CartillaVacunacionDao(this.sqlConnection, this.sqlTransaction);
      // A false from UPDATE_REPROGRAMA_VACUNA becomes a validation error and a false result, so
      // the caller gets a message instead of a bare failure.
      if (dao.UPDATE_REPROGRAMA_VACUNA((cartillaVacunacionDto)))
      {
        bRes = true;
      }
      else
      {
        AddValidationError("Error al reprogramar la vacuna.");
        bRes = false;
      }

      return bRes;
    }
    #endregion
  }
}
