/*
 * Inserts one fingerprint record. The constructor keeps the caller's HDDigitalHuellaDto and sets
 * the inherited bIsEncrypted flag. PerformOperation passes that DTO to
 * HuellaDigitalDao.INSERT_HUELLA_DIGITAL over the inherited connection and transaction, and
 * returns the DAO's result. IsTransactional returns true, and IsValidInput accepts every input.
 */
using System.Data.SqlClient;
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Dao;
using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Dto;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDAgregaHuellaCmd : AbstractCmd
    {
        /// <summary>
        /// The constructor replaces this default instance with its argument, so GetArgumentString
        /// and PerformOperation both work on the caller's DTO.
        /// </summary>
        HDDigitalHuellaDto digitalHuellaDto = new HDDigitalHuellaDto();

        public HDAgregaHuellaCmd(HDDigitalHuellaDto dto)
        {
            digitalHuellaDto = dto;

            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "HDAgregaHuellaCmd";
        }

        protected override string GetArgumentString()
        {
            return digitalHuellaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool bRes = false;
            HuellaDigitalDao huellaDigitalDao = new HuellaDigitalDao(this.sqlConnection, this.sqlTransaction);
            bRes = huellaDigitalDao.INSERT_HUELLA_DIGITAL(digitalHuellaDto);

            return bRes;
        }
    }
}
