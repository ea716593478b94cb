/*
 * Loads the permissions tied to the profile carried in a PermisoExtendedDto through PermisoDao,
 * outside a transaction. PerformOperation hands off to DatosGetAllPermisosByPerfil, which stores
 * the DAO's list in listPermisoDto, and callers read that list afterwards through
 * GetGetAllPermisosByPerfil.
 */
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dto.AccesoComun;
using System.Collections.Generic;

namespace BELDETOR.Command.Inicio
{
    public class InicioAsignaPermisoCmd : AbstractCmd
    {
        private PermisoExtendedDto permisoExtDto = new PermisoExtendedDto();
        /// <summary>
        /// Starts as an empty list, so reading the result before the command runs gives an empty
        /// list rather than null.
        /// </summary>
        private List<PermisoDto> listPermisoDto = new List<PermisoDto>();

        #region Constructores
        public InicioAsignaPermisoCmd(PermisoExtendedDto dto)
        {
            this.permisoExtDto = dto;
        }
        #endregion Constructores

        #region Metodos
        protected override string GetName()
        {
            return "InicioAsignaPermisoCmd";
        }

        protected override string GetArgumentString()
        {
            return permisoExtDto.ToString();
        }
        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }
        protected override bool PerformOperation()
        {
            bool exit = false;

            // The helper sets its result to true as soon as the DAO call returns, so the command
            // succeeds whenever that call does not throw.
            if (DatosGetAllPermisosByPerfil())
            {
                exit = true;
            }

            return exit;
        }

        private bool DatosGetAllPermisosByPerfil()
        {
            bool exit = false;

            PermisoDao permisoDao = new PermisoDao(sqlConnection, sqlTransaction);
            // Whatever the DAO returns replaces the initial empty list.
            listPermisoDto = permisoDao.SEARCH_PERMISOS_BY_PERFIL(permisoExtDto);

            exit = true;

            return exit;
        }
        #endregion Metodos

        #region Resultados
        public List<PermisoDto> GetGetAllPermisosByPerfil()
        {
            return listPermisoDto;
        }
        #endregion Resultados
    }
}
