/*
 * Runs SEARCH_NINO_CURP_BY_ESTATUS with the caller's NinoExtendedDto as the filter and keeps the
 * returned NinoDto list.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Framework.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarNinoCurpEstatusCmd : AbstractCmd
    {
        NinoExtendedDto ninoExtendedDto;
        /// <summary>
        /// Holds base NinoDto entries even though the filter is a NinoExtendedDto.
        /// </summary>
        List<NinoDto> listNinoDto;

        public ExpBuscarNinoCurpEstatusCmd(NinoExtendedDto dto)
        {
            this.ninoExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarNinoCurpEstatusCmd";
        }

        protected override string GetArgumentString()
        {
            return this.ninoExtendedDto.ToString();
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
            // Always true; an empty list is a valid outcome. GetResultNino returns null only if
            // PerformOperation never ran.
            Boolean x = true;

            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);

            listNinoDto = ninoDao.SEARCH_NINO_CURP_BY_ESTATUS(ninoExtendedDto);
            
            return x;
        }

        public List<NinoDto> GetResultNino()
        {
            return this.listNinoDto;
        }

    }
}
