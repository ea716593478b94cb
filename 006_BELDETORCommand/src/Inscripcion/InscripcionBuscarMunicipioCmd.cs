/*
 * Searches municipalities using the MunicipioDto given to the constructor as the filter, and
 * reports whether any matched. The same dto also feeds GetArgumentString. GetResult returns the
 * matches from the latest PerformOperation.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarMunicipioCmd:AbstractCmd
    {
        #region Variables
        #region CmdResults
        private MunicipioDto municipioDto;
        private List<MunicipioDto> listMunicipioDto;
        #endregion
        #endregion
        #region Construction
        public InscripcionBuscarMunicipioCmd(MunicipioDto dto)
        {
            municipioDto = dto;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarMunicipioCmd";
        }

        protected override string GetArgumentString()
        {
            return municipioDto.ToString();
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
        /// The input dto is passed straight to SEARCH_MUNICIPIO. The result is true for one or more
        /// matches and false for none. For example, a filter matching nothing gives false and an
        /// empty list from GetResult. The list must be non-null for Count.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool isFoundMunicipio = false;
            MunicipioDao municipioDao = new MunicipioDao(sqlConnection, sqlTransaction);
           listMunicipioDto= municipioDao.SEARCH_MUNICIPIO(municipioDto);
            if (listMunicipioDto.Count > 0)
                isFoundMunicipio = true;
            else
                isFoundMunicipio = false;
            return isFoundMunicipio;
        }
        public List<MunicipioDto> GetResult()
        {
            return listMunicipioDto;
        }
        #endregion
    }
}
