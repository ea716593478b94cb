/*
 * Looks up insured-person data from the company-insured dto passed in. PerformOperation hands that
 * dto to EmpresaAseguradoDao.GET_NSS_BY_MATRICULA and keeps whatever it returns in aseguradoDto,
 * which GetResult then exposes. The command runs without a transaction and accepts any input.
 */
using BELDETOR.Dao.Inscripcion;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dao.Huella_Digital;

namespace BELDETOR.Command.Inscripcion
{
    /// <summary>
    /// Clase AbstractCmd de InscripcionBuscarBecarioCmd
    /// Clase encargada de buscar a un becario
    /// </summary>
    public class InscripcionBuscarBecarioCmd : AbstractCmd
    {
        EmpresaAseguradoDto empresaAseguradoDto;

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

        protected override bool  PerformOperation()
        {
 	        bool bResultado = false;
            EmpresaAseguradoDao empAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
            // The lookup result replaces the field outright, so a null from the DAO reaches
            // GetResult as null.
            aseguradoDto = empAseguradoDao.GET_NSS_BY_MATRICULA(empresaAseguradoDto);
            bResultado = true;
            return bResultado;
        }

        /// <summary>
        /// Holds an empty dto until PerformOperation runs, so GetResult called before execution
        /// returns that empty object.
        /// </summary>
        AseguradoDto aseguradoDto = new AseguradoDto();
        public AseguradoDto GetResult()
        {
            return aseguradoDto;
        }
    }
}
