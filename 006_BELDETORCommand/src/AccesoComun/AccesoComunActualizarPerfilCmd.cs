/*
 * Updates one profile by passing the caller's PerfilDto to PerfilDao.UPDATE_PERFIL. The command
 * declares itself transactional, and its boolean result is whatever the update call returns.
 */
#region

using System;
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;

#endregion

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunActualizarPerfilCmd : AbstractCmd
    {
        #region Declaracion de variables

        private readonly PerfilDto dtoPerfil;

        #endregion

        #region Constructor

        public AccesoComunActualizarPerfilCmd(PerfilDto dto)
        {
            dtoPerfil = dto;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AccesoComunActualizarPerfilCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoPerfil.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean resultado = false;

            var perfilDao = new PerfilDao(sqlConnection, sqlTransaction);

            // The DAO is handed sqlTransaction, the transaction this command asks for by returning
            // true from IsTransactional.
            resultado = perfilDao.UPDATE_PERFIL(dtoPerfil);

            return resultado;
        }

        #endregion
    }
}
