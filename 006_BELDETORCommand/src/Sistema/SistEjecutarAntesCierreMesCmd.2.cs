/*
 * Runs BajasDao.SEARCH_BAJAS_BY_MES_ESTATUS with the BajaExtendedDto given at construction and
 * keeps the matching rows. PerformOperation reports true only when at least one row is found. The
 * rows are read back through GetResultNinosSinSalida, whose name differs from the query it
 * exposes.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Bajas;

namespace BELDETOR.Command.Sistema
{
    public class SistEjecutarAntesCierreMesCmd : AbstractCmd
    {
        #region ATTRIBUTES
        private BajaExtendedDto bajaExtendedDto;
        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        private List<BajaExtendedDto> listBajaExtendedDto;
        #endregion

        public SistEjecutarAntesCierreMesCmd(BajaExtendedDto dto) {
            bajaExtendedDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SistEjecutarAntesCierreMesCmd";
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
            listBajaExtendedDto = bajasDao.SEARCH_BAJAS_BY_MES_ESTATUS(bajaExtendedDto);

            // The DAO must return a non-null list because Count is read directly; an empty list
            // gives false.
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
        /// Returns the SEARCH_BAJAS_BY_MES_ESTATUS rows from the last run.
        /// </summary>
        public List<BajaExtendedDto> GetResultNinosSinSalida()
        {
            return listBajaExtendedDto;
        }


    }
}
