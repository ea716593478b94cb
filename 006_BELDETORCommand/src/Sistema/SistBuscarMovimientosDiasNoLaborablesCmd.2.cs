/*
 * Runs BajasDao.SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES with the BajaExtendedDto given at
 * construction as the filter, and stores the rows for GetResultBajaExtendedDto. The command
 * succeeds only when at least one row is found, so false means an empty result, not an error.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Bajas;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarMovimientosDiasNoLaborablesCmd : AbstractCmd
    {
        #region ATTRIBUTES
        private BajaExtendedDto bajaExtendedDto;
        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        private List<BajaExtendedDto> listBajaExtendedDto;
        #endregion

        public SistBuscarMovimientosDiasNoLaborablesCmd(BajaExtendedDto dto) {
            bajaExtendedDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SistBuscarMovimientosDiasNoLaborablesCmd";
        }

        protected override string GetArgumentString()
        {
            return bajaExtendedDto.ToString();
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

            BajasDao bajasDao = new BajasDao(sqlConnection, sqlTransaction);
            listBajaExtendedDto = bajasDao.SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES(bajaExtendedDto);

            // Count is read without a null check, so the DAO must return a list. Example: 0 rows
            // gives false and 2 rows give true.
            if (listBajaExtendedDto.Count > 0)
            {
                Result = true;
            }
            else
            {
                Result = false;
            }

            return Result;
        }

        /// <summary>
        /// Returns the same list instance from the last run; it is empty when the command returned
        /// false.
        /// </summary>
        public List<BajaExtendedDto> GetResultBajaExtendedDto()
        {
            return listBajaExtendedDto;
        }


    }
}
