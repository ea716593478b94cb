/*
 * Looks up an insured person by NSS through AseguradoDao and keeps the record for
 * GetResultAsegurado.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionExisteAseguradoCmd : AbstractCmd
    {
        /// <summary>
        /// The caller's DTO is used unchanged as the lookup key.
        /// </summary>
        AseguradoDto aseguradoDto;
        AseguradoDto resultAseguradoDto;

        public InscripcionExisteAseguradoCmd(AseguradoDto dto)
        {
            aseguradoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InscripcionExisteAseguradoCmd";
        }

        protected override String GetArgumentString()
        {
            return aseguradoDto.ToString();
        }

        protected override Boolean IsTransactional()
        {



            return false;
        }

        protected override Boolean IsValidInput()
        {



            return true;
        }

        /// <summary>
        /// Reports true even when no insured matches; callers tell whether one exists by checking
        /// GetResultAsegurado for null.
        /// </summary>
        protected override Boolean PerformOperation()
        {

            bool bResult = true;
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            resultAseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);

            

            return bResult;
        }

        /// <summary>
        /// Null before PerformOperation runs; afterwards it holds whatever GET_ASEGURADO_BY_NSS
        /// returned.
        /// </summary>
        public AseguradoDto GetResultAsegurado() 
        {
            return resultAseguradoDto;
        }


    }
}
