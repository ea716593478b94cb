/*
 * Looks up insured persons by NSS through AseguradoDao, outside a transaction. The resulting list
 * is kept in a field, and the caller reads it through GetResultAseguardos after execution.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.Expediente
{
  public class ExpBuscarAseguradosNSSCmd : AbstractCmd
  {
    AseguradoDto aseguradoDto;
    List<Dto.WebServices.AseguradoExtendedDto> listAseguradoDto;

    public ExpBuscarAseguradosNSSCmd(AseguradoDto dto)
    {
      aseguradoDto = dto;
      bIsEncrypted = true;
    }

    #region AbstractCmd Overrides
    protected override string GetName()
    {
      return "ExpBuscarAseguradosNSSCmd";
    }
    protected override string GetArgumentString()
    {
      return aseguradoDto.ToString();
    }
    protected override bool IsTransactional()
    {
      return false;
    }
    protected override bool IsValidInput()
    {
      return true;
    }
    protected override bool PerformOperation()
    {
      Boolean resultado = true;
      this.BuscarAsegurado();

      return resultado;
    }
    #endregion

    #region Methods
    Boolean BuscarAsegurado()
    {
      Boolean resultado = false;
      AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
      // The DAO's list replaces the field wholesale, so GetResultAseguardos returns exactly what
      // the search produced.
      listAseguradoDto = aseguradoDao.SEARCH_ASEGURADOS_NSS(aseguradoDto);
      if (listAseguradoDto.Count > 0)
      {
        resultado = true;
      }
      else
      {
        resultado = false;
      }
      return resultado;
    }

    /// <summary>
    /// Returns null until PerformOperation has run, because the field has no initializer. After
    /// that it returns the DAO's list, which may be empty.
    /// </summary>
    public List<Dto.WebServices.AseguradoExtendedDto> GetResultAseguardos()
    {
      return listAseguradoDto;
    }
    #endregion
  }
}
