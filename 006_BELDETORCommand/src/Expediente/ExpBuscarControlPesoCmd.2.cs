/*
 * Gathers the data for a Nino's weight control report: the rows from SEARCH_REPORTE_CONTROL_PESO
 * and a header record from NinoDao for the same CURP. PerformOperation fails with a validation
 * message unless both are present. GetResult returns the rows and GetResultEncabezado returns the
 * header.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;


namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarControlPesoCmd : AbstractCmd
    {

      /// <summary>
      /// Holds the report header that GetResultEncabezado returns.
      /// </summary>
      private NinoExtendedDto ninoDto;
        private List<NinoTallaPesoExtendedDto> listNinoTallaPesoDto;
        private NinoTallaPesoDto ninoTallaPesoDto;

        public ExpBuscarControlPesoCmd(NinoTallaPesoDto dto)
        {
          ninoTallaPesoDto = dto;
          bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarControlPesoCmd";
        }

        protected override string GetArgumentString()
        {
            return ninoTallaPesoDto.ToString();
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
          NinoTallaPesoDao ntpDao = new NinoTallaPesoDao(sqlConnection, sqlTransaction);
          NinoDao ndao = new NinoDao(sqlConnection, sqlTransaction);
          NinoDto nDto = new NinoDto();
          nDto.sCURPNino = ninoTallaPesoDto.sCURPNino;
          // Both queries run before the check, so the getters return whatever was loaded even when
          // the command fails.
          listNinoTallaPesoDto = ntpDao.SEARCH_REPORTE_CONTROL_PESO(ninoTallaPesoDto);
          ninoDto = ndao.GET_REPORTE_CONTROL_PESO(nDto);
          // Both parts are required. For example, a header with zero rows still fails, and so do
          // rows with no header.
          if (ninoDto == null || listNinoTallaPesoDto.Count == 0)
          {
            AddValidationError("No hay datos para generar el reporte.");
            resultado = false;
          }
          return resultado;
        }

        public List<NinoTallaPesoExtendedDto> GetResult() 
        {
          return listNinoTallaPesoDto;
        }

        public NinoExtendedDto GetResultEncabezado()
        {
          return ninoDto;
        }
    }
}
