/*
 * Fetches the rows returned by SolicitudDao.SEARCH_ALARMA_PROXIMOS_A_CUMPLIR_CUATRO and keeps them
 * in a private list for GetResult. The command takes no input, so its argument string is empty. It
 * succeeds when the search returns at least one row.
 */
#region

using System;
using System.Collections.Generic;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto.Inscripcion;

#endregion

namespace BELDETOR.Command.Alarmas
{
    #region siisa 2

    /// <summary>
    /// Busca los niños que están próximos a cumplir 4 años
    /// </summary>
    public class AlertBuscarProximosACumplirCuatroCmd : AbstractCmd
    {
        #region Constructor

        public AlertBuscarProximosACumplirCuatroCmd()
        {
            bIsEncrypted = true;
        }

        #endregion

        #region Metodos heredados

        protected override String GetName()
        {
            return "AlertBuscarProximosACumplirCuatroCmd";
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
            var solDao = new SolicitudDao(sqlConnection, sqlTransaction);

            _lisaNinos = solDao.SEARCH_ALARMA_PROXIMOS_A_CUMPLIR_CUATRO();
            // Success simply means a non-empty result; an empty list is still kept and returned by
            // GetResult.
            return _lisaNinos.Count > 0;
        }

        #endregion

        #region utilerias

        public List<SolicitudExtendedDto> GetResult()
        {
            return _lisaNinos;
        }

        #endregion

        #region propiedades privadas

        /// <summary>
        /// Declared after the members that use it, which C# allows anywhere in the class. It is
        /// null before PerformOperation runs.
        /// </summary>
        private List<SolicitudExtendedDto> _lisaNinos;

        #endregion
    }

    #endregion
}
