/*
 * Looks up fingerprint records using the HDDigitalHuellaExtendedDto given to the constructor as
 * the filter. PerformOperation passes that DTO to HuellaDigitalDao.SEARCH_HUELLA_DIGITAL_POR_CURP
 * and stores the returned list. GetResultHuella exposes the list afterwards. The filter DTO's
 * ToString serves as the argument string. No transaction is requested, and every input passes
 * validation.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Dao;
using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Dto;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDBuscarHuellaCurpCmd : AbstractCmd
    {
        HDDigitalHuellaExtendedDto digitalHuellaExtendedDto = new HDDigitalHuellaExtendedDto();
        /// <summary>
        /// Stays empty until PerformOperation replaces it with the DAO's list, so reading the
        /// result before the query yields an empty list.
        /// </summary>
        List<HDDigitalHuellaExtendedDto> listHDDigitalHuellaExtendedDto = new List<HDDigitalHuellaExtendedDto>();

        public HDBuscarHuellaCurpCmd(HDDigitalHuellaExtendedDto dto)
        {
            digitalHuellaExtendedDto = dto;

            bIsEncrypted = true;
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
            bool bRes = true;
            HuellaDigitalDao huellaDigitalDao = new HuellaDigitalDao(this.sqlConnection, this.sqlTransaction);
            listHDDigitalHuellaExtendedDto = huellaDigitalDao.SEARCH_HUELLA_DIGITAL_POR_CURP(digitalHuellaExtendedDto);

            return bRes;
        }

        public List<HDDigitalHuellaExtendedDto> GetResultHuella()
        {
            return listHDDigitalHuellaExtendedDto;
        }
    }
}
