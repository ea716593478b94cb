/*
 * Inserts one fingerprint record inside a transaction. The constructor keeps the DTO and sets the
 * base class's bIsEncrypted flag. The overrides give the base command its name, its argument text,
 * a transactional mode and a validation that accepts any input, and PerformOperation passes the
 * DTO to HuellaDigitalDao.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Dto.HuellaDigital;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDAgregaHuellaCmd : AbstractCmd
    {
        HDDigitalHuellaDto digitalHuellaDto = new HDDigitalHuellaDto();

        public HDAgregaHuellaCmd(HDDigitalHuellaDto dto)
        {
            this.digitalHuellaDto = dto;
            this.bIsEncrypted = true;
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
            Boolean pbExito = false;
            HuellaDigitalDao huellaDigitalDao = new HuellaDigitalDao(sqlConnection, sqlTransaction);
            // The DAO's insert result becomes the command's result, so a failed insert reports
            // false.
            pbExito = huellaDigitalDao.INSERT_HUELLA_DIGITAL(digitalHuellaDto);
            return pbExito;
        }
    }
}
