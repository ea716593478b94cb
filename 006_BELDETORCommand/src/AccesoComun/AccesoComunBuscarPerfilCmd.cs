/*
 * Loads the full list of profiles through PerfilDao.SEARCH_PERFILES and reports success only when
 * at least one profile comes back. The incoming PerfilDto is not passed to the search; it serves
 * only as the argument text from GetArgumentString.
 */
#region

using System;
using System.Collections.Generic;
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;

#endregion

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunBuscarPerfilCmd : AbstractCmd
    {
        #region Declaracion de variables

        private readonly PerfilDto dtoPerfil;

        private List<PerfilDto> listPerfilDto;

        #endregion

        #region Constructor

        public AccesoComunBuscarPerfilCmd(PerfilDto dto)
        {
            dtoPerfil = dto;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AccesoComunBuscarPerfilCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoPerfil.ToString();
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

            // An empty list yields false, but that empty list is still kept and returned by
            // GetResult.
            if (listPerfilDto.Count > 0) resultado = true;
            else resultado = false;


            return resultado;
        }

        #endregion

        #region Otros Metodos

        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public List<PerfilDto> GetResult()
        {
            return listPerfilDto;
        }

        #endregion
    }
}
