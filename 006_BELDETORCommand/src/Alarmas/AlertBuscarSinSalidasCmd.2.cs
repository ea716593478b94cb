/*
 * Finds attendance rows for the SinSalidas alarm, choosing between two DAO searches by the
 * iConsecutivo value of the input DTO. It then resolves text descriptions for the delegation and
 * locality keys carried by that same DTO. The description lookups run only after the search
 * returns rows; if it returns none, both descriptions stay empty and the command returns false.
 * The three GetResult methods read the list and the two descriptions that the private helpers fill
 * in.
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
    public class AlertBuscarSinSalidasCmd : AbstractCmd
    {
        #region Delcaracion de Variables

        /// <summary>
        /// Supplies the value that selects the search, the search argument, and the delegation and
        /// locality keys.
        /// </summary>
        private readonly AsistenciaExtendedDto asistenciaExtendedDto;

        private List<AsistenciaExtendedDto> listSinSalidas;

        private String sDescDelegacion = "";
        private String sDescLocalidad = "";

        #endregion

        #region Constructor

        public AlertBuscarSinSalidasCmd(AsistenciaExtendedDto dto)
        {
            asistenciaExtendedDto = dto;
            bIsEncrypted = true;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AlertBuscarSinSalidasCmd";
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
            bool resultado = false;

            // Once rows are found the result is true, even if one or both description lookups
            // return nothing.
            if (BuscarSinSalidas())
            {
                BuscarDelegacion();
                BuscarLocalidad();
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
        /// Null before PerformOperation runs.
        /// </summary>
        public List<AsistenciaExtendedDto> GetResultSinSalidas()
        {
            return listSinSalidas;
        }

        public String GetResultDelegacion()
        {
            return sDescDelegacion;
        }

        public String GetResultLocalidad()
        {
            return sDescLocalidad;
        }

        private bool BuscarSinSalidas()
        {
            bool resultado = true;

            var asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);

            // An iConsecutivo of exactly 2 selects the CIERRE search, and any other value uses the
            // plain search. For example, 2 goes to SEARCH_ALARMA_SIN_SALIDAS_CIERRE, while 0 or 3
            // go to SEARCH_ALARMA_SIN_SALIDAS.
            if (asistenciaExtendedDto.iConsecutivo == 2)
            {
                listSinSalidas = asistenciaDao.SEARCH_ALARMA_SIN_SALIDAS_CIERRE(asistenciaExtendedDto);
            }
            else
            {
                listSinSalidas = asistenciaDao.SEARCH_ALARMA_SIN_SALIDAS(asistenciaExtendedDto);
            }

            // The list is stored before this test, so it is available even when false is returned.
            if (listSinSalidas.Count > 0)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }

            return resultado;
        }

        /// <summary>
        /// Copies only the delegation key into a fresh DTO, replaces it with the DAO result, and
        /// keeps the description when that result is not null; otherwise sDescDelegacion stays
        /// empty.
        /// </summary>
        private bool BuscarDelegacion()
        {
            bool respuesta = false;

            var delegacionDao = new DelegacionDao(sqlConnection, sqlTransaction);
            var delegacionDto = new DelegacionDto();

            delegacionDto.sCveDelegacion = asistenciaExtendedDto.sCveDelegacion;

            delegacionDto = delegacionDao.GET_DELEGACION(delegacionDto);

            if (delegacionDto != null)
            {
                sDescDelegacion = delegacionDto.sDescripcion;
                respuesta = true;
            }
            else
            {
                respuesta = false;
            }

            return respuesta;
        }

        /// <summary>
        /// Sends both the delegation and locality keys. A null result leaves sDescLocalidad empty
        /// and returns false.
        /// </summary>
        private bool BuscarLocalidad()
        {
            bool respuesta = false;

            var locDao = new LocalidadDao(sqlConnection, sqlTransaction);
            var locDto = new LocalidadDto();

            locDto.sCveDelegacion = asistenciaExtendedDto.sCveDelegacion;
            locDto.sCveLocalidad = asistenciaExtendedDto.sCveLocalidad;

            locDto = locDao.GET_LOCALIDAD(locDto);

            if (locDto != null)
            {
                sDescLocalidad = locDto.sDescripcion;
                respuesta = true;
            }
            else
            {
                respuesta = false;
            }

            return respuesta;
        }

        #endregion
    }
}
