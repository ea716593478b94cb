/*
 * Looks up a NinoDto by CURP through NinoDao.GET_NINO_BY_CURP in a non-transactional command and
 * keeps the result for GetResult.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Alarmas;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDObtenerNombreMenorCmd : AbstractCmd
    {
        private NinoDto dtoNinoDto;
        private NinoDto resultNinoDto;

        public EvDObtenerNombreMenorCmd(NinoDto dto)
        {
            this.dtoNinoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDObtenerNombreMenorCmd";

        }
        protected override string GetArgumentString()
        {
            return dtoNinoDto.ToString();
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
            bool bPerformOp = false;
            NinoDao oDao = new NinoDao(sqlConnection, sqlTransaction);
            resultNinoDto = oDao.GET_NINO_BY_CURP(dtoNinoDto);
            // Success is set as soon as the DAO call returns, whatever it returned. A missing
            // record cannot be told apart through PerformOperation, so callers have to inspect
            // GetResult.
            bPerformOp = true;

            return bPerformOp;
        }

        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public NinoDto GetResult()
        {
            return resultNinoDto;
        }


    }
}
