/*
 * Searches vaccination alarms for a CartillaVacunacionExtendedDto, after first deriving its
 * sVacunasOmitidas value from the alVacunasOmitidas list. The search runs with that updated DTO.
 * When it returns rows, the delegation and locality descriptions for the DTO's keys are looked up.
 * Callers read the rows and the two descriptions afterwards through the GetResult methods.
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
    public class AlertBuscarVacunasCmd : AbstractCmd
    {
        #region Delcaracion de Variables

        /// <summary>
        /// Holds the same object the caller passed in, so the sVacunasOmitidas value written by
        /// VacunasOmitidas is visible to the caller too.
        /// </summary>
        private readonly CartillaVacunacionExtendedDto cartillaVacunacionExtendedDto;

        private List<CartillaVacunacionExtendedDto> listCartillaVacunacion;

        /// <summary>
        /// These stay empty when the search finds nothing or a lookup returns null.
        /// </summary>
        private String sDescDelegacion = "";
        private String sDescLocalidad = "";

        #endregion

        #region Constructor

        public AlertBuscarVacunasCmd(CartillaVacunacionExtendedDto dto)
        {
            cartillaVacunacionExtendedDto = dto;
            bIsEncrypted = true;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AlertBuscarVacunasCmd";
        }

        protected override string GetArgumentString()
        {
            return cartillaVacunacionExtendedDto.ToString();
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

            // Must run before the search, because it writes sVacunasOmitidas on the same DTO that
            // SEARCH_ALARMA_VACUNAS receives.
            VacunasOmitidas();

            // The description lookups run only when rows are found; whether they succeed does not
            // affect the result.
            if (BuscarAlarmaVacunas())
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

        public List<CartillaVacunacionExtendedDto> GetResultVacunas()
        {
            return listCartillaVacunacion;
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
        /// Reduces the list to its first element. With entries [A, B] the field becomes
        /// A.ToString() and B is not used; with an empty list it becomes null. A null
        /// alVacunasOmitidas throws on the Count access.
        /// </summary>
        private void VacunasOmitidas()
        {
            if (cartillaVacunacionExtendedDto.alVacunasOmitidas.Count > 0)
            {
                cartillaVacunacionExtendedDto.sVacunasOmitidas =
                    cartillaVacunacionExtendedDto.alVacunasOmitidas[0].ToString();
            }
            else
            {
                cartillaVacunacionExtendedDto.sVacunasOmitidas = null;
            }
        }


        /// <summary>
        /// Stores the DAO result before checking it, so an empty list is still available from
        /// GetResultVacunas.
        /// </summary>
        private bool BuscarAlarmaVacunas()
        {
            bool resultado = true;

            var cartillaVacunacionDao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);
            listCartillaVacunacion =
                cartillaVacunacionDao.SEARCH_ALARMA_VACUNAS(cartillaVacunacionExtendedDto);

            if (listCartillaVacunacion.Count > 0)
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
        /// Uses only sCveDelegacion from the input DTO. A null DAO result leaves sDescDelegacion
        /// empty and returns false.
        /// </summary>
        private bool BuscarDelegacion()
        {
            bool respuesta = false;

            var delegacionDao = new DelegacionDao(sqlConnection, sqlTransaction);
            var delegacionDto = new DelegacionDto();

            delegacionDto.sCveDelegacion = cartillaVacunacionExtendedDto.sCveDelegacion;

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
        /// Passes both sCveDelegacion and sCveLocalidad. On a null result, sDescLocalidad keeps its
        /// empty default and false is returned.
        /// </summary>
        private bool BuscarLocalidad()
        {
            bool respuesta = false;

            var locDao = new LocalidadDao(sqlConnection, sqlTransaction);
            var locDto = new LocalidadDto();

            locDto.sCveDelegacion = cartillaVacunacionExtendedDto.sCveDelegacion;
            locDto.sCveLocalidad = cartillaVacunacionExtendedDto.sCveLocalidad;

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
