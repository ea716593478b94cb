/*
 * Searches insured persons together with their authorized persons through
 * HuellaDigitalDao.SEARCH_ASEGURADOS_PERSONASAUT, using an AseguradoPersonaAutDto as the filter.
 * It keeps the list of the same type for GetResult. PerformOperation reports true only when the
 * list has at least one row. The command is encrypted, non-transactional, and performs no
 * validation.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;

using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Dao.Huella_Digital;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDSearchAseguradoPersAutCmd : AbstractCmd
    {

        private AseguradoPersonaAutDto dtoAseguradoPersonaAut;
        /// <summary>
        /// Null until PerformOperation runs.
        /// </summary>
        private List<AseguradoPersonaAutDto> listAseguradoPersonaAutDto;

        public HDSearchAseguradoPersAutCmd(AseguradoPersonaAutDto dto)
        {
            dtoAseguradoPersonaAut = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            HuellaDigitalDao dao = new HuellaDigitalDao(sqlConnection, sqlTransaction);
            listAseguradoPersonaAutDto = dao.SEARCH_ASEGURADOS_PERSONASAUT(dtoAseguradoPersonaAut);

            // Expects a list, not null, from the DAO. For example, two matches give true, and none
            // gives false while the empty list is still kept.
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

        protected override string GetName()
        {
            return ("HDSearchAseguradoPersAutCmd");
        }

        protected override string GetArgumentString()
        {
            // Needs a non-null filter DTO, since ToString is called on it.
            return (dtoAseguradoPersonaAut.ToString());
        }
        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            return bResult;
        }

        public List<AseguradoPersonaAutDto> GetResult()     
        {
            return listAseguradoPersonaAutDto;       
        }
    }
}
