/*
 * Deletes a stored fingerprint by passing an HDDigitalHuellaDto to
 * HuellaDigitalDao.DELETE_HUELLA_DIGITAL. The DAO runs on the base class's sqlConnection and
 * sqlTransaction. The DAO's boolean becomes the command's result. The command is encrypted and
 * declared transactional, and it performs no input validation.
 */
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;

using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao.Huella_Digital;


namespace BELDETOR.Command.Huella_Digital
{
    public class HDEliminarHuellaCmd : AbstractCmd
    {

        /// <summary>
        /// The constructor overwrites the initial instance with the caller's DTO.
        /// </summary>
        private HDDigitalHuellaDto digitalHuellaDto = new HDDigitalHuellaDto();

        public HDEliminarHuellaCmd(HDDigitalHuellaDto dto)
        {
            digitalHuellaDto = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bValidacion = false;
            HuellaDigitalDao dao = new HuellaDigitalDao(sqlConnection, sqlTransaction);

            // Returned unchanged, so false from the delete is the command's failure.
            bValidacion = dao.DELETE_HUELLA_DIGITAL(digitalHuellaDto);

            return bValidacion;
        }

        protected override string GetName()
        {
            return ("HDEliminarHuellaCmd");
        }
        protected override string GetArgumentString()
        {
            // Needs a non-null DTO when it comes from the constructor.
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
