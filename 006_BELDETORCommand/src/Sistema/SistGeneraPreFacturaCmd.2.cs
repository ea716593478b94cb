/*
 * Asks UnidadDao.GET_GENERA_PREFACTURA to produce a pre-invoice for the unit described by the
 * constructor's UnidadExtendedDto, inside a transaction. The resulting UnidadExtendedDto is
 * returned through GetResultPreFactura. Success is decided only by whether the DAO returned an
 * object.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Sistema
{
    public class SistGeneraPreFacturaCmd : AbstractCmd
    {
        #region ATTRIBUTES
        private UnidadExtendedDto unidadExtendedDto;
        /// <summary>
        /// Null until the command has run, and still null after a run that returned false.
        /// </summary>
        private UnidadExtendedDto resultPreFactura;
        #endregion

        public SistGeneraPreFacturaCmd(UnidadExtendedDto dto) {
            unidadExtendedDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SistGeneraPreFacturaCmd";
        }

        protected override string GetArgumentString()
        {
            return unidadExtendedDto.ToString();
        }
        protected override bool IsTransactional()
        {
            // Declared transactional, so the DAO works with the sqlTransaction supplied by the
            // base class.
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool Result = false;

            UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);
            resultPreFactura = unidadDao.GET_GENERA_PREFACTURA(unidadExtendedDto);

            // Any non-null DTO counts as success, whatever its field values; null gives false.
            if (resultPreFactura != null)
            {
                Result = true;
            }
            else
            {
                Result = false;
            }

            return Result;
        }

        public UnidadExtendedDto GetResultPreFactura()
        {
            return resultPreFactura;
        }


    }
}
