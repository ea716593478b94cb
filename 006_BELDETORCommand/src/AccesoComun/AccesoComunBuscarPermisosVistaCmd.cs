/*
 * Fetches permission records through PermisoDao, using one of two queries depending on the profile
 * id in the input DTO. The list is kept in a field that GetResult returns after the command has
 * run. PerformOperation reports success only when at least one record came back, so an empty but
 * valid result counts as false.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunBuscarPermisosVistaCmd : AbstractCmd
    {
        /// <summary>
        /// The input DTO. Its sOIDPerfil picks the query branch, and its ToString supplies
        /// GetArgumentString.
        /// </summary>
        PermisoExtendedDto dtoPermiso;
        List<PermisoDto> listPermisosDto;

        public AccesoComunBuscarPermisosVistaCmd(PermisoExtendedDto dto)
        {
            dtoPermiso = dto;
        }

        protected override string GetName()
        {
            return "AccesoComunBuscarPermisosVistaCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoPermiso.ToString();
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

            bool b = false;

            PermisoDao permisoDao = new PermisoDao(sqlConnection, sqlTransaction);
           
            // A profile id of "0" selects the unfiltered SEARCH_PERMISOS_BY_OIDPERMISO call, and
            // any other value filters by that profile. Equals is called on sOIDPerfil, so that
            // value must not be null here.
            if (dtoPermiso.sOIDPerfil.Equals("0"))
            {
                listPermisosDto = permisoDao.SEARCH_PERMISOS_BY_OIDPERMISO();
             
            }
            else
            {
                listPermisosDto = permisoDao.SEARCH_PERMISOS_BY_PERFIL(dtoPermiso);
            }
            
            // For example, zero rows gives false and three rows gives true. The list is stored
            // either way.
            if (listPermisosDto.Count > 0) b = true;
            else b = false;


            return b;
        }
        /// <summary>
        /// Null until PerformOperation has assigned it. After that it is the DAO's list, which may
        /// be empty.
        /// </summary>
        public List<PermisoDto> GetResult()
        {
            return listPermisosDto;
        }
    }
}
