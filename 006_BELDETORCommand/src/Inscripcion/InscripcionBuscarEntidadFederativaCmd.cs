/*
 * Reads the full catalogue of federal entities through a parameterless DAO search and reports
 * whether the catalogue has any rows. The constructor's dto takes no part in the query and is only
 * turned into the argument string. GetResult exposes the list after PerformOperation.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarEntidadFederativaCmd:AbstractCmd
    {
        #region Variables
        #region CmdResults
        private EntidadFederativaDto entidadFederativaDto;
        private List<EntidadFederativaDto> listEntidadFederativaDto;
        #endregion
        #endregion
        #region Construction
        public InscripcionBuscarEntidadFederativaCmd(EntidadFederativaDto dto)
        {
            entidadFederativaDto = dto;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarEntidadFederativaCmd";
        }

        protected override string GetArgumentString()
        {
            return entidadFederativaDto.ToString();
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
        /// The result is true only for a non-empty list. One row gives true, and an empty list
        /// gives false but is still kept for GetResult. A null list would fail at the Count check.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool isFoundEntidadFederativa = false;
            EntidadFederativaDao EntidadFederativaDao = new EntidadFederativaDao(sqlConnection, sqlTransaction);
            listEntidadFederativaDto = EntidadFederativaDao.SEARCH_ENTIDAD_FEDERATIVA();
            if (listEntidadFederativaDto.Count > 0)
                isFoundEntidadFederativa = true;
            else
                isFoundEntidadFederativa = false;
            return isFoundEntidadFederativa;
        }
        public List<EntidadFederativaDto> GetResult()
        {
            return listEntidadFederativaDto;
        }
        #endregion
    }
}
