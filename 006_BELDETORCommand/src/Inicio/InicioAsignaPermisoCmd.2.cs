/*
 * Looks up the permissions tied to the profile carried in a PermisoExtendedDto and keeps the list
 * for the caller. PerformOperation delegates to DatosGetAllPermisosByPerfil, which queries
 * PermisoDao over the inherited connection and transaction. GetGetAllPermisosByPerfil hands the
 * stored list back afterwards, so read it only after the command has run.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Framework;

namespace BELDETOR.Command.Inicio
{
    public class InicioAsignaPermisoCmd : AbstractCmd
    {
        private PermisoExtendedDto permisoExtDto = new PermisoExtendedDto();
        /// <summary>
        /// Starts as an empty list, so reading it before the operation runs yields no permissions
        /// rather than null.
        /// </summary>
        private List<PermisoDto> listPermisoDto = new List<PermisoDto>();

        public InicioAsignaPermisoCmd(PermisoExtendedDto dto)
        {
            this.permisoExtDto = dto;
        }

        protected override String GetName()
        {
            return "InicioAsignaPermisoCmd";
        }

        protected override String GetArgumentString()
        {
            return this.permisoExtDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean resultado = false;

            if (this.DatosGetAllPermisosByPerfil())
            {
                resultado = true;
            }
            return resultado;
        }

        /// <summary>
        /// Returns true once the DAO call returns, whatever the list holds; only an exception from
        /// the query stops it.
        /// </summary>
        private Boolean DatosGetAllPermisosByPerfil()
        {
            Boolean resultado = false;
            PermisoDao perm = new PermisoDao(sqlConnection, sqlTransaction);
            listPermisoDto = perm.SEARCH_PERMISOS_BY_PERFIL(permisoExtDto);
            resultado = true;
            return resultado;
        }

        public List<PermisoDto> GetGetAllPermisosByPerfil()
        {
            return this.listPermisoDto;
        }

    }
}
