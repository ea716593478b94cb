/*
 * Looks up an AseguradoDto through AseguradoDao.GET_ASEGURADO_BY_CURP_HUELLA for the constructor's
 * dto, outside a transaction, and exposes it through GetResultAsegurado.
 */
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Huella_Digital
{
    public class HD_Search_AseguradoCmd : AbstractCmd
    {
        BELDETOR.Dto.AseguradoDto aseguradoDto;
        /// <summary>
        /// Null until PerformOperation assigns the DAO's return value.
        /// </summary>
        BELDETOR.Dto.AseguradoDto resultAseguradoDto;

        public HD_Search_AseguradoCmd(BELDETOR.Dto.AseguradoDto dto)
        {
            this.aseguradoDto = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "HD_Search_AseguradoCmd";
        }
        protected override string GetArgumentString()
        {
            // The constructor's dto must be non-null, or ToString throws here.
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

        protected override bool PerformOperation() {
            // Never set to false, so PerformOperation succeeds even if the DAO returns null.
            // Callers must check GetResultAsegurado for null.
            bool bResult = true;
            BELDETOR.Dao.AseguradoDao asegDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
            resultAseguradoDto = asegDao.GET_ASEGURADO_BY_CURP_HUELLA(aseguradoDto);
                return bResult;
        }

        public BELDETOR.Dto.AseguradoDto GetResultAsegurado() {
            return resultAseguradoDto;
        }
    }
}
