/*
 * Looks up a NinoDto by CURP with GET_NINO_BY_CURP and keeps the returned record for GetResult.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarNinoCmd : AbstractCmd
    {
        NinoDto ninoDto, resultNinoDto;

        public ExpBuscarNinoCmd(NinoDto dto)
        {
            this.ninoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarNinoCmd";
        }

        protected override string GetArgumentString()
        {
            return this.ninoDto.ToString();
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
            // Stays false on every path, whether or not a record is found. Success cannot be read
            // from the return value, so callers check GetResult.
            Boolean x = false;

            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);


            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

            return x;
        }

        public NinoDto GetResult()
        {
            return this.resultNinoDto;
        }

    }
}
