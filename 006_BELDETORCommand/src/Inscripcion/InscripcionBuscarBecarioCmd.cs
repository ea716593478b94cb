/*
 * Looks up an insured person from employer-link data by passing the DTO to GET_NSS_BY_MATRICULA
 * outside a transaction, and keeps what the lookup returns for GetResult. PerformOperation returns
 * true whatever the lookup finds.
 */
using System;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarBecarioCmd : AbstractCmd
    {
        EmpresaAseguradoDto empresaAseguradoDto;
        AseguradoDto aseguradoDto = new AseguradoDto();

        public InscripcionBuscarBecarioCmd(EmpresaAseguradoDto dto)
        {
            empresaAseguradoDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarBecarioCmd";
        }

        protected override string GetArgumentString()
        {
            // The argument string is the DTO's ToString output.
            return empresaAseguradoDto.ToString();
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
            Boolean bValid = false;
            EmpresaAseguradoDao empAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
            aseguradoDto = empAseguradoDao.GET_NSS_BY_MATRICULA(empresaAseguradoDto);

            bValid = true;

            return bValid;
        }

        /// <summary>
        /// Returns the lookup result. Before PerformOperation runs, this is the empty AseguradoDto
        /// from the field initialiser.
        /// </summary>
        public AseguradoDto GetResult()
        {
            return aseguradoDto;
        }
    }
}
