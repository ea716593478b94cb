/*
 * Searches rooms (salas) with the SalaExtendedDto given to the constructor as the filter and
 * reports whether any matched. The matching rows are kept for GetResult. The constructor also sets
 * the inherited bIsEncrypted flag.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarSalaCmd : AbstractCmd
    {
        #region Variables
        #region CmdResults
        SalaExtendedDto salaExtendedDto;
        private List<SalaExtendedDto> listSalaExtendedDto;
        #endregion
        #endregion
        #region Construction
        public InscripcionBuscarSalaCmd(SalaExtendedDto dto)
        {
            salaExtendedDto = dto;
            bIsEncrypted = true;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarSalaCmd";
        }

        protected override string GetArgumentString()
        {
            return salaExtendedDto.ToString();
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
        /// The input dto goes unchanged to SEARCH_SALA. The outcome is true for a non-empty list
        /// and false for an empty one, which GetResult still returns. The DAO must not return null,
        /// since Count is read.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool isSearchSala = false;
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            listSalaExtendedDto = salaDao.SEARCH_SALA(salaExtendedDto);
            if (listSalaExtendedDto.Count > 0)
                isSearchSala = true;
            else
                isSearchSala = false;
            return isSearchSala;
        }
        public List<SalaExtendedDto> GetResult()
        {
            return listSalaExtendedDto;
        }
        #endregion
    }
}
