/*
 * Searches medical exams by the child's CURP and exposes the list through GetResult.
 * PerformOperation succeeds whenever the search returns, so whether an exam exists is left to the
 * caller, who checks the list.
 */
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.Expediente
{
  public class ExpExisteExamenMedicoCmd : AbstractCmd
  {
    ExamenMedicoDto examenMedDto;
    List<ExamenMedicoExtendedDto> listExamenMedDto;

    public ExpExisteExamenMedicoCmd(ExamenMedicoDto dto)
    {
      examenMedDto = dto;
      bIsEncrypted = true;
    }

    #region AbstractCmd Overrides

    protected override string GetName()
    {
      return "ExpExisteExamenMedicoCmd";
    }

    protected override String GetArgumentString()
    {
      return examenMedDto.ToString();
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
      Boolean bRes = false;

      ExamenMedicoDao examenMedicoDao = new ExamenMedicoDao(sqlConnection, sqlTransaction);
      listExamenMedDto = examenMedicoDao.SEARCH_EXAMEN_MEDICO_BY_CURP_NINO(examenMedDto);
      bRes = true;

      return bRes;
    }
    #endregion

    #region Methods
    /// <summary>
    /// Returns null until PerformOperation has run, because the field has no initializer.
    /// </summary>
    public List<ExamenMedicoExtendedDto> GetResult()
    {
      return listExamenMedDto;
    }
    #endregion
  }
}
