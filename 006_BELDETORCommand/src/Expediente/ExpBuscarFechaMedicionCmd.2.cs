/*
 * Looks up a measurement-date record for the given NinoTallaPeso data and exposes it through
 * GetResult. PerformOperation returns true only when no record is found.
 */
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;


namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarFechaMedicionCmd : AbstractCmd
    {
        private NinoTallaPesoDto ninoTallaPesoResultDto;
        private NinoTallaPesoDto ninoTallaPesoDto;

        public ExpBuscarFechaMedicionCmd(NinoTallaPesoDto dto)
        {
          ninoTallaPesoDto = dto;
          bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarFechaMedicionCmd";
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
          ninoTallaPesoResultDto = ntpDao.GET_FECHA_MEDICION(ninoTallaPesoDto);
          // For example, a null lookup gives true, and an existing record gives false while
          // GetResult returns that record.
          if (ninoTallaPesoResultDto == null)
            resultado = true;
          else
            resultado = false;
          return resultado;
        }

        public NinoTallaPesoDto GetResult()
        {
          return ninoTallaPesoResultDto;
        }
 
    }
}
