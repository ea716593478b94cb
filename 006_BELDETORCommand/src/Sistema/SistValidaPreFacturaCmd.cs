/*
 * Runs SalaNinoDao.SEARCH_NINO_VALIDA_PREFACTURA with the SalaNinoDto given at construction and
 * keeps the matching SalaNinoExtendedDto rows for GetResultValidaPreFactura. The command's result
 * is true only when at least one row is found, so false means no matching rows rather than an
 * error.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Sistema
{
    public class SistValidaPreFacturaCmd : AbstractCmd
    {
        #region ATTRIBUTES
            private SalaNinoDto salaNinoDto;
            /// <summary>
            /// Null until PerformOperation has run.
            /// </summary>
            private List<SalaNinoExtendedDto> listSalaNino;
        #endregion

        public SistValidaPreFacturaCmd(SalaNinoDto dto) {
            salaNinoDto = dto;
            bIsEncrypted = true;
        }

        #region METHODS
        protected override string GetName() {
            return "SistValidaPreFacturaCmd";
        }

        protected override string GetArgumentString() {
            return salaNinoDto.ToString();
        }

        protected override bool IsTransactional() {
            return false;
        }

        protected override bool IsValidInput() {
            return true;
        }

        protected override bool PerformOperation() {
            bool Result = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            listSalaNino = salaNinoDao.SEARCH_NINO_VALIDA_PREFACTURA(salaNinoDto);

            // Count is read without a null check, so the DAO must return a list. An empty list
            // gives false and any row gives true.
            if (listSalaNino.Count > 0)
            {
                Result = true;
            }
            else {
                Result = false;
            }

            return Result;
        }

        /// <summary>
        /// Returns the same list instance from the last run.
        /// </summary>
        public List<SalaNinoExtendedDto> GetResultValidaPreFactura() {
            return listSalaNino;
        }
        #endregion

    }
}
