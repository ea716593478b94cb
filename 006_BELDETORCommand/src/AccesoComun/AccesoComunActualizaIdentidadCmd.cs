/*
 * Updates an identity record through IdentidadDao, but only when COUNT_PERSONA_LOGIN reports zero
 * matches for the given IdentidadDto. The command reports itself as non-transactional.
 * PerformOperation returns false both when the count is nonzero and when the update itself returns
 * false.
 */
#region

using System;
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;

#endregion

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunActualizaIdentidadCmd : AbstractCmd
    {
        #region Declaracion de variables

        /// <summary>
        /// Holds the caller's DTO, which is used for the count check, for the update and for the
        /// text GetArgumentString returns.
        /// </summary>
        private readonly IdentidadDto dtoIdentidad;
        private string sOID = "";

        #endregion

        #region Constructor

        public AccesoComunActualizaIdentidadCmd(IdentidadDto dto)
        {
            dtoIdentidad = dto;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AccesoComunActualizaIdentidadCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoIdentidad.ToString();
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
            PersonaDao personaDao;
            var identidadDao = new IdentidadDao(sqlConnection, sqlTransaction);
            personaDao = new PersonaDao(sqlConnection, sqlTransaction);

            // A nonzero count skips the update and leaves resultado false, and no validation error
            // is added, so callers see only the false result.
            if (identidadDao.COUNT_PERSONA_LOGIN(dtoIdentidad) == 0)
            {
                resultado = identidadDao.UPDATE_IDENTIDAD(dtoIdentidad);
            }

            return resultado;
        }

        #endregion

        #region Otros Metodos

        public String GetResultOID()
        {
            return sOID;
        }

        #endregion
    }
}
