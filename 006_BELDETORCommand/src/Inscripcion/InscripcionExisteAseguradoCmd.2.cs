/*
 * Looks up an insured person by NSS through AseguradoDao and keeps whatever the DAO returns.
 * PerformOperation always reports true, so the caller judges existence from GetResultAsegurado,
 * not from the command's outcome.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;
using BELDETOR.Framework.Excepciones;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionExisteAseguradoCmd: AbstractCmd
    {
        private AseguradoDto aseguradoDto;
        /// <summary>
        /// Has no initializer, so it holds only what the DAO returned on the last run.
        /// </summary>
        private AseguradoDto resultAseguradoDto;

        public InscripcionExisteAseguradoCmd(AseguradoDto dto)
        {
            this.aseguradoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InscripcionExisteAseguradoCmd";
        }

        protected override String GetArgumentString()
        {
            return this.aseguradoDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean result = true;

            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            resultAseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);

            return result;
        }

        public AseguradoDto GetResultAsegurado()
        {
            return this.resultAseguradoDto;
        }
    }
}
