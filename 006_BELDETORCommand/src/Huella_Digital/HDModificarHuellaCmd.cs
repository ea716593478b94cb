/*
 * Updates a stored fingerprint by passing an HDDigitalHuellaDto to
 * HuellaDigitalDao.UPDATE_HUELLA_DIGITAL on the base class's sqlConnection and sqlTransaction. The
 * DAO's boolean becomes the command's result. The command is encrypted and transactional, and it
 * accepts every input.
 */
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;

using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Dao.Huella_Digital;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDModificarHuellaCmd : AbstractCmd
    {

        /// <summary>
        /// Replaced by the caller's DTO in the constructor.
        /// </summary>
        private HDDigitalHuellaDto digitalHuellaDto = new HDDigitalHuellaDto();

        public HDModificarHuellaCmd(HDDigitalHuellaDto dto)
        {
            digitalHuellaDto = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bValidacion = false;
            HuellaDigitalDao dao = new HuellaDigitalDao(sqlConnection, sqlTransaction);

            // Passed back as is, so a failed update makes the command fail.
            bValidacion = dao.UPDATE_HUELLA_DIGITAL(digitalHuellaDto);

            return bValidacion;
        }

        protected override string GetName()
        {
            return ("HDModificarHuellaCmd");
        }
        protected override string GetArgumentString()
        {
            return (digitalHuellaDto.ToString());
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            return bResult;
        }
    }
}
