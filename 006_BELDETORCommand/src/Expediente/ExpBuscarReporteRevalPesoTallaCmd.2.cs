/*
 * Fetches the rows for the monthly weight and height revaluation report, using the incoming filter
 * DTO, and holds them for GetResult. An empty result counts as a failure and carries a user-facing
 * message.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.Expediente
{
  public class ExpBuscarReporteRevalPesoTallaCmd : AbstractCmd
  {
    NinoTallaPesoExtendedDto dto = new NinoTallaPesoExtendedDto();
    List<NinoTallaPesoExtendedDto> listNinoTallaPesoDto = new List<NinoTallaPesoExtendedDto>();

    public ExpBuscarReporteRevalPesoTallaCmd(NinoTallaPesoExtendedDto ninoDto)
    {
      dto = ninoDto;
      bIsEncrypted = true;
    }

    #region AbstractCmd Overrides

    protected override string GetName()
    {
      return "ExpBuscarReporteRevalPesoTallaCmd";
    }

    protected override String GetArgumentString()
    {
      return dto.ToString();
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
      Boolean bRes = true;

      NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(sqlConnection, sqlTransaction);
      listNinoTallaPesoDto = ninoTallaPesoDao.SEARCH_REL_MENSUAL_REVALORACION(dto);

      // Zero rows adds "No hay datos para generar el reporte." and returns false. The empty list
      // stays readable through GetResult.
      if (listNinoTallaPesoDto.Count == 0)
      {
        AddValidationError("No hay datos para generar el reporte.");
        bRes = false;
      }
      return bRes;
    }
    #endregion

    #region Methods
    /// <summary>
    /// Before execution this returns the empty list from the field initializer, not null.
    /// </summary>
    public List<NinoTallaPesoExtendedDto> GetResult()
    {
      return listNinoTallaPesoDto;
    }
    #endregion
  }
}
