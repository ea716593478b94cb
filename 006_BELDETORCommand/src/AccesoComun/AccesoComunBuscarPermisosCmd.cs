/*
 * Fetches all permissions through PermisoDao.SEARCH_PERMISOS on the command's connection and
 * transaction. The PermisoDto given to the constructor is used only for GetArgumentString, not as
 * a filter. Success means at least one permission was returned.
 */
#region

using System;
using System.Collections.Generic;
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;

#endregion

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunBuscarPermisosCmd : AbstractCmd
    {
        #region Declaracion de variables

        private readonly PermisoDto dtoPermiso;

        private List<PermisoDto> listPermisosDto;

        #endregion

        #region Constructor

        public AccesoComunBuscarPermisosCmd(PermisoDto dto)
        {
            dtoPermiso = dto;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AccesoComunBuscarPermisosCmd";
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

        protected override Boolean PerformOperation()
        {
            Boolean resultado = false;

            var permisoDao = new PermisoDao(sqlConnection, sqlTransaction);

            listPermisosDto = permisoDao.SEARCH_PERMISOS();

            // Zero permissions gives false, but the empty list is still stored.
            if (listPermisosDto.Count > 0) resultado = true;
            else resultado = false;


            return resultado;
        }

        #endregion

        #region Otros Metodos

        /// <summary>
        /// Returns null if called before PerformOperation.
        /// </summary>
        public List<PermisoDto> GetResult()
        {
            return listPermisosDto;
        }

        #endregion
    }
}
