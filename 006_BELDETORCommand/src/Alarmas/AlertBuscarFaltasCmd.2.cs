/*
 * Loads the alarm rows returned by AsistenciaDao.SEARCH_ALARMA_FALTAS, passing the caller's
 * AsistenciaExtendedDto as the search argument. No delegation or locality descriptions are
 * resolved here. The command succeeds only when at least one row comes back.
 */
#region

using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;

#endregion

namespace BELDETOR.Command.Alarmas
{
    public class AlertBuscarFaltasCmd : AbstractCmd
    {
        #region Delcaracion de Variables

        private readonly AsistenciaExtendedDto asistenciaExtendedDto;

        private List<AsistenciaExtendedDto> listFaltas;

        #endregion

        #region Constructor

        public AlertBuscarFaltasCmd(AsistenciaExtendedDto dto)
        {
            asistenciaExtendedDto = dto;
            bIsEncrypted = true;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AlertBuscarFaltasCmd";
        }

        protected override string GetArgumentString()
        {
            return asistenciaExtendedDto.ToString();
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

            var asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);

            listFaltas = asistenciaDao.SEARCH_ALARMA_FALTAS(asistenciaExtendedDto);

            // An empty result gives false but is still stored.
            if (listFaltas.Count > 0)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }

            return resultado;
        }

        #endregion

        #region Otros Metodos

        /// <summary>
        /// Returns listFaltas, the rows from SEARCH_ALARMA_FALTAS; null before PerformOperation
        /// runs.
        /// </summary>
        public List<AsistenciaExtendedDto> GetResultSinSalidas()
        {
            return listFaltas;
        }

        #endregion
    }
}
