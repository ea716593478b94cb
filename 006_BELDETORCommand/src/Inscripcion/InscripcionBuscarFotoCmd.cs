/*
 * Fetches a child's record by CURP, then fetches the insured person using the NSS carried in the
 * same input NinoDto. Both results are kept for GetResultNino and GetResultAsegurado. The two
 * lookups are independent: the second one does not use anything the first returned.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarFotoCmd : AbstractCmd
    {
        #region Variables

        #region CmdResults

        NinoDto ninoDto;
        NinoDto resultNinoDto;
        AseguradoDto resultAseguradoDto;
        #endregion
        AseguradoDto aseguradoDto = new AseguradoDto();
        #endregion
        #region Construction
        public InscripcionBuscarFotoCmd(NinoDto dto)
        {
            ninoDto = dto;
            bIsEncrypted = true;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarFotoCmd";
        }

        protected override string GetArgumentString()
        {
            return ninoDto.ToString();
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
        /// Returns true as soon as both DAO calls return, so a missing child or insured person
        /// shows only as the getter values.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool exitoEnBusquedaFoto = true;
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
            // The NSS comes from the input dto, not from resultNinoDto. The caller must therefore
            // fill sNSS as well as the CURP. The field aseguradoDto is reused, so each run
            // overwrites its sNSS.
            aseguradoDto.sNSS = ninoDto.sNSS;
            resultAseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);
            return exitoEnBusquedaFoto;
        }

        public NinoDto GetResultNino()
        {
            return resultNinoDto;
        }
        public AseguradoDto GetResultAsegurado()
        {
            return resultAseguradoDto;
        }
        #endregion
    }
}
