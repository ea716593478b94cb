/*
 * Loads every shift (turno) entry through a parameterless DAO search and reports whether any
 * exist. The TurnoDto given to the constructor is used only by GetArgumentString. GetResult
 * returns the list after PerformOperation.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarTurnoCmd:AbstractCmd
    {
        #region Variables
        #region CmdResults
        private TurnoDto turnoDto;
        private List<TurnoDto> listTurnoDto;
        #endregion
        #endregion
        #region Construction
        public InscripcionBuscarTurnoCmd(TurnoDto dto)
        {
            turnoDto = dto;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarTurnoCmd";
        }

        protected override string GetArgumentString()
        {
            return turnoDto.ToString();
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
        /// Zero rows gives false and any rows give true. The list is stored either way, and a null
        /// list would throw at Count.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool isFoundTurno = false;
            TurnoDao turnoDao = new TurnoDao(sqlConnection, sqlTransaction);
            listTurnoDto = turnoDao.SEARCH_TURNO();
            if (listTurnoDto.Count > 0)
                isFoundTurno = true;
            else
                isFoundTurno = false;
            return isFoundTurno;
        }
        public List<TurnoDto> GetResult()
        {
            return listTurnoDto;
        }
        #endregion
    }
}
