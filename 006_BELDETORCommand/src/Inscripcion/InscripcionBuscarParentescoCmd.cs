/*
 * Reads every kinship (parentesco) entry through a DAO search that takes no filter and reports
 * whether the list has rows. The ParentescoDto passed in is only used for the argument string.
 * GetResult returns the list after PerformOperation.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarParentescoCmd:AbstractCmd
    {
        #region Variables
        #region CmdResults
        private ParentescoDto parentescoDto;
        private List<ParentescoDto> listParentescoDto;
        #endregion
        #endregion
        #region Construction
        public InscripcionBuscarParentescoCmd(ParentescoDto dto)
        {
            parentescoDto = dto;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarParentescoCmd";
        }

        protected override string GetArgumentString()
        {
            return parentescoDto.ToString();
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
        /// Count greater than zero gives true; an empty list gives false and is still returned by
        /// GetResult. A null list from the DAO would throw on Count.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool isFoundParentesco = false;
            ParentescoDao parentescoDao = new ParentescoDao(sqlConnection, sqlTransaction);
            listParentescoDto = parentescoDao.SEARCH_PARENTESCO();
            if (listParentescoDto.Count > 0)
                isFoundParentesco = true;
            else
                isFoundParentesco = false;
            return isFoundParentesco;
        }
        public List<ParentescoDto> GetResult()
        {
            return listParentescoDto;
        }
        #endregion
    }
}
