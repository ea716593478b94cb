/*
 * Searches fingerprint records by the CURP carried in an extended DTO, outside a transaction. The
 * constructor stores the filter DTO, PerformOperation hands it to HuellaDigitalDao and keeps the
 * returned list, and GetResultHuella exposes that list after the run.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Dto.HuellaDigital;
using System.Collections.Generic;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDBuscarHuellaCurpCmd : AbstractCmd
    {
        HDDigitalHuellaExtendedDto digitalHuellaExtendedDto = new HDDigitalHuellaExtendedDto();
        /// <summary>
        /// Stays empty until PerformOperation replaces it with the DAO's list.
        /// </summary>
        List<HDDigitalHuellaExtendedDto> listHDDigitalHuellaExtendedDto = new List<HDDigitalHuellaExtendedDto>();

        public HDBuscarHuellaCurpCmd(HDDigitalHuellaExtendedDto dto )
        {
            this.digitalHuellaExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "HDBuscarHuellaCurpCmd";
        }

        protected override string GetArgumentString()
        {
            return digitalHuellaExtendedDto.ToString();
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
            // Starts true and is never changed, so an empty search still counts as success;
            // callers detect no matches from the list's size.
            Boolean pbExito = true;
            HuellaDigitalDao huellaDigitalDao = new HuellaDigitalDao(sqlConnection, sqlTransaction);
            listHDDigitalHuellaExtendedDto = huellaDigitalDao.SEARCH_HUELLA_DIGITAL_POR_CURP(digitalHuellaExtendedDto);
            return pbExito;
        }
        public List<HDDigitalHuellaExtendedDto> GetResultHuella()
        {
            return listHDDigitalHuellaExtendedDto;
        }
    }
}
