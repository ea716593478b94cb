/*
 * Loads every delegation through a search that takes no filter, and reports whether any exist. The
 * DelegacionDto given to the constructor only feeds GetArgumentString. GetResult returns the list
 * produced by the last PerformOperation.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarDelegacionCmd:AbstractCmd
    {
        #region Variables
        #region CmdResults
        private DelegacionDto delegacionDto;
        private List<DelegacionDto> listDelegacionDto;
        #endregion
        #endregion
        #region Construction
        public InscripcionBuscarDelegacionCmd(DelegacionDto dto)
        {
            delegacionDto = dto;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarDelegacionCmd";
        }

        protected override string GetArgumentString()
        {
            return delegacionDto.ToString();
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
        /// Returns true when the DAO list has at least one entry and false when it is empty. For
        /// example, zero rows gives false, while GetResult still hands back that empty list. The
        /// list must not be null, because Count is read directly.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool isFoundDelegacion = false;
            DelegacionDao delegacioDao = new DelegacionDao(sqlConnection, sqlTransaction);
            listDelegacionDto = delegacioDao.SEARCH_DELEGACION();
            if (listDelegacionDto.Count > 0)
                isFoundDelegacion = true;
            else
                isFoundDelegacion = false;
            return isFoundDelegacion;
        }
        public List<DelegacionDto> GetResult()
        {
            return listDelegacionDto;
        }
        #endregion
       
    }
}
