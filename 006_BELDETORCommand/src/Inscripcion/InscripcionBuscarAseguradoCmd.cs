/*
 * Looks up an insured person by the NSS in the given AseguradoDto, then uses the same NSS to look
 * up the company record linked to that person. Both DAOs run on the sqlConnection and
 * sqlTransaction inherited from AbstractCmd. GetResultAsegurado and GetResultEmpresaAsegurado
 * return null until PerformOperation has stored the two lookup results.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarAseguradoCmd:AbstractCmd
    {
        #region Variables
        #region CmdResults
        private AseguradoDto aseguradoDto;
        private AseguradoDto resultAseguradoDto;
        private EmpresaAseguradoDto resultEmpresaAseguradoDto;
        #endregion
        /// <summary>
        /// This query key is a field reused on every run. Only its sNSS is set, copied from the
        /// input just before the company lookup.
        /// </summary>
        EmpresaAseguradoDto empresaAseguradoDto = new EmpresaAseguradoDto();
        #endregion
        #region Construction
        public InscripcionBuscarAseguradoCmd(AseguradoDto dto)
        {
            aseguradoDto = dto;
            bIsEncrypted = true;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarAseguradoCmd";
        }

        protected override string GetArgumentString()
        {
            return aseguradoDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Returns true whenever both DAO calls come back, whatever they found. Callers have to
        /// inspect the getter results to know whether a person or company exists.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool exitoEnBusquedaAsegurado = true;
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
            resultAseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);
            // The company lookup is keyed by the same NSS as the insured lookup, so both results
            // describe one person.
            empresaAseguradoDto.sNSS = aseguradoDto.sNSS;
            resultEmpresaAseguradoDto = empresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(empresaAseguradoDto);

            return exitoEnBusquedaAsegurado;
        }
        public AseguradoDto GetResultAsegurado()
        {
            return resultAseguradoDto;
        }
        public EmpresaAseguradoDto GetResultEmpresaAsegurado()
        {
            return resultEmpresaAseguradoDto;
        }
        #endregion
       
    }
}
