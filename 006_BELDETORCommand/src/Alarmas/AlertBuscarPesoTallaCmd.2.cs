/*
 * Loads the SEARCH_ALARMA_PESO_TALLA rows through NinoTallaPesoDao. PerformOperation hands all the
 * work to a private helper, which stores the list and reports whether it has entries. The DTO
 * passed to the constructor is not given to the search; it only feeds GetArgumentString.
 */
#region

using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;

#endregion

namespace BELDETOR.Command.Alarmas
{
    public class AlertBuscarPesoTallaCmd : AbstractCmd
    {
        #region Delcaracion de Variables

        private readonly NinoTallaPesoExtendedDto ninoTallaPesoExtendedDto;

        private List<NinoTallaPesoExtendedDto> listNinoTallaPeso;

        #endregion

        #region Constructor

        public AlertBuscarPesoTallaCmd(NinoTallaPesoExtendedDto dto)
        {
            ninoTallaPesoExtendedDto = dto;
            bIsEncrypted = true;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AlertBuscarPesoTallaCmd";
        }

        protected override string GetArgumentString()
        {
            return ninoTallaPesoExtendedDto.ToString();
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
            bool resultado = false;

            resultado = BuscarAlarmaPesoTalla();

            return resultado;
        }

        #endregion

        #region Otros Metodos

        /// <summary>
        /// Null until PerformOperation runs.
        /// </summary>
        public List<NinoTallaPesoExtendedDto> GetResultPesoTalla()
        {
            return listNinoTallaPeso;
        }

        /// <summary>
        /// Stores the DAO result in listNinoTallaPeso before testing it, so the list is available
        /// through GetResultPesoTalla even when the method returns false.
        /// </summary>
        private bool BuscarAlarmaPesoTalla()
        {
            bool resultado = true;

            var ninoTallaPesoDao = new NinoTallaPesoDao(sqlConnection, sqlTransaction);
            listNinoTallaPeso = ninoTallaPesoDao.SEARCH_ALARMA_PESO_TALLA();

            if (listNinoTallaPeso.Count > 0)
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
    }
}
