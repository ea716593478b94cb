/*
 * Checks whether a measurement record matches the caller's NinoTallaPesoDto and keeps any record
 * found for GetResult.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarFechaMedicionCmd : AbstractCmd
    {
        NinoTallaPesoDto ninoTallaPesoResultDto, ninoTallaPesoDto;

        public ExpBuscarFechaMedicionCmd(NinoTallaPesoDto dto)
        {
            this.ninoTallaPesoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarFechaMedicionCmd";
        }

        protected override string GetArgumentString()
        {
            return this.ninoTallaPesoDto.ToString();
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
            Boolean x = true;

            NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(this.sqlConnection, this.sqlTransaction);

            ninoTallaPesoResultDto = ninoTallaPesoDao.GET_FECHA_MEDICION(ninoTallaPesoDto);

            // Returns true when GET_FECHA_MEDICION returns null and false when a record exists.
            // For example, a found record makes the command report false while GetResult holds
            // that record.
            if (ninoTallaPesoResultDto == null)
                x = true;
            else
                x = false;

            return x;
        }

        public NinoTallaPesoDto GetResult()
        {
            return this.ninoTallaPesoResultDto;
        }
    }
}
