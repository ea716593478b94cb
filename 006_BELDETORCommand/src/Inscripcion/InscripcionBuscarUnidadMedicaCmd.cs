/*
 * Lists medical units through SEARCH_UNIDAD_MEDICA_BY_DELEGACION, filtered by the UnidadMedicaDto
 * given to the constructor. It reports whether any units matched and keeps them for GetResult.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarUnidadMedicaCmd:AbstractCmd
    {
        #region Variables
        #region CmdResults
        private UnidadMedicaDto unidadMedicaDto;
        private List<UnidadMedicaDto> listUnidadMedicaDto;
        #endregion
        #endregion
        #region Construction
        public InscripcionBuscarUnidadMedicaCmd(UnidadMedicaDto dto)
        {
            unidadMedicaDto = dto;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarUnidadMedicaCmd";
        }

        protected override string GetArgumentString()
        {
            return unidadMedicaDto.ToString();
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
        /// The input dto is the filter. The result is true when the delegation has one or more
        /// units and false when the list is empty, which GetResult still returns. The DAO result
        /// must be non-null for Count.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool isFoundUnidad = false;
            UnidadMedicaDao unidadMedicaDao = new UnidadMedicaDao(sqlConnection, sqlTransaction);
            listUnidadMedicaDto = unidadMedicaDao.SEARCH_UNIDAD_MEDICA_BY_DELEGACION(unidadMedicaDto);
            if (listUnidadMedicaDto.Count > 0)
                isFoundUnidad = true;
            else
                isFoundUnidad = false;
           
            return isFoundUnidad;
        }
        public List<UnidadMedicaDto> GetResult()
        {
            return listUnidadMedicaDto;
        }
        #endregion
    }
}
