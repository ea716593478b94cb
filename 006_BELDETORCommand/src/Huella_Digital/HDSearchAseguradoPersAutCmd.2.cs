/*
 * Searches AseguradoPersonaAutDto rows through HuellaDigitalDao.SEARCH_ASEGURADOS_PERSONASAUT for
 * the constructor's dto, outside a transaction. PerformOperation stores the list and reports
 * success only when it is non-empty, and GetResult returns that list afterwards.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.HuellaDigital;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDSearchAseguradoPersAutCmd : AbstractCmd
    {
        BELDETOR.Dto.HuellaDigital.AseguradoPersonaAutDto dtoAseguradoPersonaAut = null;
        /// <summary>
        /// Null until PerformOperation runs; afterwards it holds the DAO's list, kept even when it
        /// has no rows.
        /// </summary>
        List< BELDETOR.Dto.HuellaDigital.AseguradoPersonaAutDto> listAseguradoPersonaAutDto = null;

        public HDSearchAseguradoPersAutCmd(BELDETOR.Dto.HuellaDigital.AseguradoPersonaAutDto dto)
        {
            this.dtoAseguradoPersonaAut = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "HDSearchAseguradoPersAutCmd";
        }
        protected override string GetArgumentString()
        {
            // Throws if the constructor received null, because ToString is called on the stored
            // dto.
            return dtoAseguradoPersonaAut.ToString();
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
            bool bResult = false;

            BELDETOR.Dao.Huella_Digital.HuellaDigitalDao huellaDao = new Dao.Huella_Digital.HuellaDigitalDao(this.sqlConnection, this.sqlTransaction);
            listAseguradoPersonaAutDto = huellaDao.SEARCH_ASEGURADOS_PERSONASAUT(dtoAseguradoPersonaAut);
            // Example: one or more rows give true and zero rows give false. GetResult returns the
            // list either way.
            if (listAseguradoPersonaAutDto.Count > 0)
            {
                bResult = true;
            }
            else
            {

                bResult = false;
                

            }
            return bResult;

        }

        public List<BELDETOR.Dto.HuellaDigital.AseguradoPersonaAutDto> GetResult()
        {

            return listAseguradoPersonaAutDto;
        }
    }
}
