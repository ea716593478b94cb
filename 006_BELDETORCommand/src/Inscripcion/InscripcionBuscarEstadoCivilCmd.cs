/*
 * Fetches every marital-status entry with a DAO call that takes no arguments and tells whether any
 * came back. The EstadoCivilDto passed in is used only by GetArgumentString. The list stays
 * available through GetResult once PerformOperation has run.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarEstadoCivilCmd:AbstractCmd
    {
        #region Variables
        #region CmdResults
        private EstadoCivilDto estadoCivilDto;
        private List<EstadoCivilDto> listEstadoCivilDto;
        #endregion
        #endregion
        #region Construction
        public InscripcionBuscarEstadoCivilCmd(EstadoCivilDto dto)
        {
            estadoCivilDto = dto;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarEstadoCivilCmd";
        }

        protected override string GetArgumentString()
        {
            return estadoCivilDto.ToString();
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
        /// Maps the list size to the return value. Count 0 yields false and any positive count
        /// yields true. The DAO must return a list rather than null.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool isFoundEstadoCivil = false;
            EstadoCivilDao EstadoCivilDao = new EstadoCivilDao(sqlConnection, sqlTransaction);
            listEstadoCivilDto = EstadoCivilDao.SEARCH_ESTADO_CIVIL();
            if (listEstadoCivilDto.Count > 0)
                isFoundEstadoCivil = true;
            else
                isFoundEstadoCivil = false;
            return isFoundEstadoCivil;
        }
        public List<EstadoCivilDto> GetResult()
        {
            return listEstadoCivilDto;
        }
        #endregion
    }
}
