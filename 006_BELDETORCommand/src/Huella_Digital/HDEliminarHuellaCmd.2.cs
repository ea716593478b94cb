/*
 * Deletes a record: PerformOperation passes the constructor's HDDigitalHuellaDto to
 * HuellaDigitalDao.DELETE_HUELLA_DIGITAL. The DAO uses the command's connection and transaction,
 * and PerformOperation returns that call's boolean.
 */
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDEliminarHuellaCmd : AbstractCmd
    {
      
        /// <summary>
        /// The constructor overwrites this initial instance. A null argument leaves the field null,
        /// and GetArgumentString then throws.
        /// </summary>
        BELDETOR.Dto.HuellaDigital.HDDigitalHuellaDto digitalHuellaDto = new Dto.HuellaDigital.HDDigitalHuellaDto();
        public HDEliminarHuellaCmd(BELDETOR.Dto.HuellaDigital.HDDigitalHuellaDto dto)
        {
            this.digitalHuellaDto = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "HDEliminarHuellaCmd";
        }
        protected override string GetArgumentString()
        {
            return digitalHuellaDto.ToString();
        }
       
        protected override bool IsTransactional()
        {
            // Returns true, so the command is flagged to its base class as transactional.
            return true;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {

            bool bresult = false;
            BELDETOR.Dao.Huella_Digital.HuellaDigitalDao digitalHuellaDao = new Dao.Huella_Digital.HuellaDigitalDao(this.sqlConnection, this.sqlTransaction);
            bresult = digitalHuellaDao.DELETE_HUELLA_DIGITAL(digitalHuellaDto);
            
            return bresult;

        }

    }
}
