/*
 * Loads fingerprint records without a transaction and keeps them for the caller. PerformOperation
 * fills the list through HuellaDigitalDao, and GetResultHuella returns that list once the command
 * has run.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Dto.HuellaDigital;
using System.Collections.Generic;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDBuscaHuellaCmd : AbstractCmd
    {
        HDDigitalHuellaDto digitalHuellaDto = new HDDigitalHuellaDto();
        /// <summary>
        /// Starts empty, so reading the result before PerformOperation runs gives an empty list,
        /// not null.
        /// </summary>
        List<HDDigitalHuellaDto> listHDDigitalHuellaDto = new List<HDDigitalHuellaDto>();

        public HDBuscaHuellaCmd(HDDigitalHuellaDto dto)
        {
            this.digitalHuellaDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "HDBuscaHuellaCmd";
        }

        protected override string GetArgumentString()
        {
            return digitalHuellaDto.ToString();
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
            Boolean pbExito = true;
            HuellaDigitalDao huellaDigitalDao = new HuellaDigitalDao(sqlConnection, sqlTransaction);
            // The search takes no filter, so the constructor's DTO only shapes the argument
            // string, and success is reported whatever the list holds.
            listHDDigitalHuellaDto = huellaDigitalDao.SEARCH_HUELLA_DIGITAL();
            return pbExito;
        }
        public List<HDDigitalHuellaDto> GetResultHuella()
        {
            return listHDDigitalHuellaDto;
        }
    }
}
