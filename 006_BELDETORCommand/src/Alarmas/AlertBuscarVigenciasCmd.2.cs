/*
 * Loads the rows returned by AseguradoDao.SEARCH_ALARMA_VIGENCIAS. When any exist, it resolves
 * delegation and locality descriptions from the keys in the AseguradoExtendedDto given to the
 * constructor. The search takes no arguments, so the DTO matters only for the two description
 * lookups and for GetArgumentString. Results are read through the three GetResult methods after
 * PerformOperation.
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
    public class AlertBuscarVigenciasCmd : AbstractCmd
    {
        #region Delcaracion de Variables

        private readonly AseguradoExtendedDto aseguradoExtendedDto;

        /// <summary>
        /// Typed as a list of the base AseguradoDto, unlike the extended DTO the constructor
        /// receives.
        /// </summary>
        private List<AseguradoDto> listAsegurado;

        private String sDescDelegacion = "";
        private String sDescLocalidad = "";

        #endregion

        #region Constructor

        public AlertBuscarVigenciasCmd(AseguradoExtendedDto dto)
        {
            aseguradoExtendedDto = dto;
            bIsEncrypted = true;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AlertBuscarVigenciasCmd";
        }

        protected override string GetArgumentString()
        {
            return aseguradoExtendedDto.ToString();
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

            // Success depends only on the search returning rows; a missing delegation or locality
            // just leaves its description empty.
            if (BuscarAlarmaVigencias())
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
        /// Null if read before PerformOperation.
        /// </summary>
        public List<AseguradoDto> GetResultVigencias()
        {
            return listAsegurado;
        }

        public String GetResultDelegacion()
        {
            return sDescDelegacion;
        }

        public String GetResultLocalidad()
        {
            return sDescLocalidad;
        }

        /// <summary>
        /// Keeps the DAO result in listAsegurado and returns whether it has entries; with zero rows
        /// the list is still stored and false is returned.
        /// </summary>
        private bool BuscarAlarmaVigencias()
        {
            bool resultado = true;

            var aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            listAsegurado = aseguradoDao.SEARCH_ALARMA_VIGENCIAS();

            if (listAsegurado.Count > 0)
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
        /// Builds a DTO holding only the delegation key, replaces it with the DAO result, and
        /// copies the description when that result is not null.
        /// </summary>
        private bool BuscarDelegacion()
        {
            bool respuesta = false;

            var delegacionDao = new DelegacionDao(sqlConnection, sqlTransaction);
            var delegacionDto = new DelegacionDto();

            delegacionDto.sCveDelegacion = aseguradoExtendedDto.sCveDelegacion;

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
        /// Both keys from the input DTO go into the locality lookup. A null result returns false
        /// and keeps the empty default.
        /// </summary>
        private bool BuscarLocalidad()
        {
            bool respuesta = false;

            var locDao = new LocalidadDao(sqlConnection, sqlTransaction);
            var locDto = new LocalidadDto();

            locDto.sCveDelegacion = aseguradoExtendedDto.sCveDelegacion;
            locDto.sCveLocalidad = aseguradoExtendedDto.sCveLocalidad;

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
