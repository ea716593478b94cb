/*
 * Updates a record through HuellaDigitalDao.UPDATE_HUELLA_DIGITAL with the constructor's
 * HDDigitalHuellaDto. It runs as a transactional command with no input checks and returns the
 * DAO's boolean.
 */
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDModificarHuellaCmd : AbstractCmd
    {

        /// <summary>
        /// The constructor replaces this initial instance. Passing null leaves the field null and
        /// makes GetArgumentString throw.
        /// </summary>
        BELDETOR.Dto.HuellaDigital.HDDigitalHuellaDto digitalHuellaDto = new Dto.HuellaDigital.HDDigitalHuellaDto();
        public HDModificarHuellaCmd(BELDETOR.Dto.HuellaDigital.HDDigitalHuellaDto dto)
        {
            this.digitalHuellaDto = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "HDModificarHuellaCmd";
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

            bool bresult = false;
            // The DAO shares the command's sqlConnection and sqlTransaction, so the update is part
            // of that transaction.
            BELDETOR.Dao.Huella_Digital.HuellaDigitalDao digitalHuellaDao = new Dao.Huella_Digital.HuellaDigitalDao(this.sqlConnection, this.sqlTransaction);
            bresult = digitalHuellaDao.UPDATE_HUELLA_DIGITAL(digitalHuellaDto);
            
            return bresult;

        }

    }
}
