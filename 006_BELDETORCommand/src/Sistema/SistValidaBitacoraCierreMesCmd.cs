/*
 * Checks the month-closing log with two reads. First it counts the rows with
 * COUNT_ROWS_BITACORA_CIERRE, then it asks EXISTS_CIERRE for the closure that matches the
 * constructor's DTO. Each read builds its own BitacoraCierreDao on the shared connection and
 * stores its answer in a field for GetCount and GetCierre. Both helpers always report true, so
 * PerformOperation returns true whenever neither DAO call throws.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Sistema
{
    public class SistValidaBitacoraCierreMesCmd : AbstractCmd
    {
        #region ATTRIBUTES
        private BitacoraCierreDto dtoBitacora;
        /// <summary>
        /// -1 marks that no count has been taken yet; GetCount returns this value if called before
        /// PerformOperation.
        /// </summary>
        private long iTotalCount= -1;
        /// <summary>
        /// Starts as an empty DTO, so GetCierre returns an object even before the command runs;
        /// EXISTS_CIERRE replaces it.
        /// </summary>
        private BitacoraCierreDto dtoResult = new BitacoraCierreDto();
        #endregion

        public SistValidaBitacoraCierreMesCmd(BitacoraCierreDto dto) {
            dtoBitacora = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SistValidaBitacoraCierreMesCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoBitacora.ToString();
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
            bool Result = false;

            // Estatus_Cierre runs only after Count_Bitacora and only if it returns true, which it
            // always does.
            if (Count_Bitacora()) {
                if (Estatus_Cierre())
                    Result = true;
            }

            return Result;
        }

        private bool Count_Bitacora()
        {
            bool Result = false;
            BitacoraCierreDao bitacoraDao = new BitacoraCierreDao(sqlConnection, sqlTransaction);
            // No filter is passed, so this is the row count of the whole log as the DAO defines
            // it.
            iTotalCount = bitacoraDao.COUNT_ROWS_BITACORA_CIERRE();
            Result = true;

            return Result;
        }

        private bool Estatus_Cierre()
        {
            bool Result = false;
            BitacoraCierreDao bitacoraDao = new BitacoraCierreDao(sqlConnection, sqlTransaction);
            // The DAO's answer replaces the initial empty DTO, so GetCierre gives whatever
            // EXISTS_CIERRE returned.
            dtoResult = bitacoraDao.EXISTS_CIERRE(dtoBitacora);
            Result = true;

            return Result;
        }

        public long GetCount()
        {
            return iTotalCount;
        }

        public BitacoraCierreDto GetCierre()
        {
            return dtoResult;
        }
    }
}
