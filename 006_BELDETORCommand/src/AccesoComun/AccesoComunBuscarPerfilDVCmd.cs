/*
 * Runs the profile search PerfilDao.SEARCH_PERFILES without any input DTO, so its argument string
 * is empty. It succeeds only when the search returns at least one profile, and GetResult hands
 * back the list afterwards.
 */
#region

using System;
using System.Collections.Generic;
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;

#endregion

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunBuscarPerfilDVCmd : AbstractCmd
    {
        #region Declaracion de variables

        private List<PerfilDto> listPerfilDto;

        #endregion

        #region Constructor

        public AccesoComunBuscarPerfilDVCmd()
        {
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AccesoComunBuscarPerfilDVCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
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

            var perfilDao = new PerfilDao(sqlConnection, sqlTransaction);

            listPerfilDto = perfilDao.SEARCH_PERFILES();

            // False for an empty list; the list itself is still kept for GetResult.
            if (listPerfilDto.Count > 0) resultado = true;
            else resultado = false;

            return resultado;
        }

        #endregion

        #region Otros Metodos

        /// <summary>
        /// Null if read before PerformOperation.
        /// </summary>
        public List<PerfilDto> GetResult()
        {
            return listPerfilDto;
        }

        #endregion
    }
}
