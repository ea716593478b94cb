/*
 * Searches Asegurados matching the given DTO and, for each one found, appends the names of its
 * active Ninos to the Asegurado's sNinosDependientes text. PerformOperation always returns true,
 * even when nothing matches. The dependants step runs only when the search returned at least one
 * Asegurado, so callers read the outcome from GetResultAseguardos.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Common.Enums;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Common;
using BELDETOR.Framework.Cryptography;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.Catalogo;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarAseguradosCmd : AbstractCmd
    {
        private AseguradoDto aseguradoDto;
        private List<BELDETOR.Dto.WebServices.AseguradoExtendedDto> listAseguradoDto;
        private List<NinoDto> listNinoDto;

        public ExpBuscarAseguradosCmd(AseguradoDto dto)
        {
          aseguradoDto = dto;
          bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarAseguradosCmd";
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
          bool resultado = true;
          if (BuscarAsegurado())
          {
            BuscarNinoByNSSEstatus();
          }
          return resultado;
        }

        private bool BuscarAsegurado()
        {
          bool resultado = false;
          AseguradoDao aDao = new AseguradoDao(sqlConnection, sqlTransaction);
          listAseguradoDto = aDao.SEARCH_ASEGURADOS(aseguradoDto);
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

        private bool BuscarNinoByNSSEstatus()
        {
          bool resultado = true;
          NinoDao nDao = new NinoDao(sqlConnection, sqlTransaction);
          NinoDto nDto;
          foreach (var item in listAseguradoDto)
          {
            nDto = new NinoDto();
            nDto.sNSS = item.sNSS;
            // Only Ninos with status ESTATUS_ACTIVO are attached as dependants.
            nDto.siCveEstatus = (short)TategoriaEstatus.ESTATUS_ACTIVO;
            // listNinoDto is overwritten on every pass, so after the loop it holds only the last
            // Asegurado's Ninos. The names already appended to each item are kept.
            listNinoDto = nDao.SEARCH_NINO_BY_NSS_ESTATUS(nDto);
            if (listNinoDto.Count > 0)
            {
              foreach (var nino in listNinoDto)
              {
                // Each Nino adds one line: paternal surname, a space (char 32), maternal surname,
                // a space, then the name, each trimmed, ending in a newline (char 10). For
                // example, " P ", "M", "N" gives "P M N\n". A second Nino adds a second line after
                // the first.
                item.sNinosDependientes = item.sNinosDependientes + nino.sApellidoPaterno.Trim() + Convert.ToChar(32) + nino.sApellidoMaterno.Trim() + Convert.ToChar(32) + nino.sNombre.Trim() + Convert.ToChar(10);
              }
            }
          }
          return resultado;
        }

        public List<BELDETOR.Dto.WebServices.AseguradoExtendedDto> GetResultAseguardos() 
        { 
          return listAseguradoDto; 
        }
    }
}
