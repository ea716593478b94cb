/*
 * Inserts one month-closing log entry through BitacoraCierreDao.INSERT_BITACORA_CIERRE_MES as a
 * transactional command. The DTO comes from the constructor, and the DAO's boolean is returned
 * unchanged. Apart from an exception, a false from the DAO is the only failure signal.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Sistema
{
    public class SistInsertarBitacoraCierreCmd : AbstractCmd
    {
        #region ATTRIBUTES
        private BitacoraCierreDto bitacoraCierreDto;
        #endregion

        public SistInsertarBitacoraCierreCmd(BitacoraCierreDto dto)
        {
            bitacoraCierreDto = dto;
        }

        protected override string GetName()
        {
            return "SistInsertarBitacoraCierreCmd";
        }

        protected override string GetArgumentString()
        {
            return bitacoraCierreDto.ToString();
        }

        protected override bool IsTransactional()
        {
            // Requests a transaction, so the insert runs within the sqlTransaction passed to the
            // DAO below.
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool Result = false;

            BitacoraCierreDao BitacoraCierreDao = new BitacoraCierreDao(sqlConnection, sqlTransaction);
            Result = BitacoraCierreDao.INSERT_BITACORA_CIERRE_MES(bitacoraCierreDto);

            return Result;
        }
    }
}
