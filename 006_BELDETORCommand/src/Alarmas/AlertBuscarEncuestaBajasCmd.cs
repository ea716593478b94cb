/*
 * Builds the alarm data for scheduled EncBaja surveys. It loads the scheduled entries, attaches to
 * each one the request found by its year and folio, and resolves text descriptions for the
 * delegation and locality keys of the request passed in. PerformOperation goes past the schedule
 * search only when it returns entries, so an empty schedule leaves both descriptions at their
 * empty defaults. Results are read afterwards through the three GetResult methods, which return
 * state filled in by the private helpers.
 */
#region

using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.EncBajas;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.EncBajas;
using BELDETOR.Dto.Inscripcion;

#endregion

namespace BELDETOR.Command.Alarmas
{
    public class AlertBuscarEncuestaBajasCmd : AbstractCmd
    {
        #region Delcaracion de Variables

        private EncBajaProgramacionDto EncBajaProgramacionDto;
        /// <summary>
        /// Source of the delegation and locality keys used for the description lookups; the
        /// schedule search does not read it.
        /// </summary>
        private readonly SolicitudExtendedDto SolicitudEncBaja;

        /// <summary>
        /// Filled by the schedule search; its items are changed in place when their Solicitud is
        /// attached.
        /// </summary>
        private List<EncBajaProgramacionDto> listEncuestaBaja;

        /// <summary>
        /// These stay empty unless the matching lookup returns a record.
        /// </summary>
        private String sDescDelegacion = "";
        private String sDescLocalidad = "";

        #endregion

        #region Constructor

        public AlertBuscarEncuestaBajasCmd(EncBajaProgramacionDto dto, SolicitudExtendedDto sol)
        {
            EncBajaProgramacionDto = dto;
            SolicitudEncBaja = sol;
            bIsEncrypted = true;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AlertBuscarEncuestaBajasCmd";
        }

        protected override string GetArgumentString()
        {
            return EncBajaProgramacionDto.ToString();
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
            bool respuesta = false;

            // The result depends only on whether scheduled entries exist; the delegation and
            // locality lookups can find nothing without changing the true result.
            if (BuscarAlarmaEncuestaBaja())
            {
                BuscarSolicitud();
                BuscarDelegacion();
                BuscarLocalidad();
                respuesta = true;
            }
            else
            {
                respuesta = false;
            }

            return respuesta;
        }

        #endregion

        #region Otros Metodos

        public List<EncBajaProgramacionDto> GetResultEncuestaBaja()
        {
            return listEncuestaBaja;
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
        /// Returns true when the schedule search found rows, and in that case fills in each row's
        /// request before returning.
        /// </summary>
        private bool BuscarAlarmaEncuestaBaja()
        {
            bool respuesta = true;

            var encBajaDao = new EncBajaProgramacionDao(sqlConnection, sqlTransaction);
            listEncuestaBaja = encBajaDao.SEARCH_ALARMA_PROGRAMACION();

            if (listEncuestaBaja.Count > 0)
            {
                BuscarSolicitud();
                respuesta = true;
            }
            else
            {
                respuesta = false;
            }

            return respuesta;
        }

        /// <summary>
        /// Walks listEncuestaBaja and sets each entry's Solicitud to the request found for that
        /// entry's Anio and Folio.
        /// </summary>
        private bool BuscarSolicitud()
        {
            bool respuesta = false;

            var solDao = new SolicitudDao(sqlConnection, sqlTransaction);
            var motivoBajaDao = new MotivoBajaDao(sqlConnection, sqlTransaction);

            var solExtentedDto = new SolicitudExtendedDto();
            var motivoBajaDto = new MotivoBajaDto();

            // Entries are updated in place, so the list that GetResultEncuestaBaja returns carries
            // the requests.
            foreach (var encuestaBaja in listEncuestaBaja)
            {
                // Folio is converted to int, so a non-numeric or out-of-range folio
                // throws and aborts the whole search.
                solExtentedDto = solDao.SEARCH_SOLICITUD_CAMBIO_TIPO_TUTOR(encuestaBaja.Anio,
                    Convert.ToInt32(encuestaBaja.Folio));
                // Overwrites any earlier Solicitud on the entry with this search's result.
                encuestaBaja.Solicitud = solExtentedDto;
            }

            return respuesta;
        }

        /// <summary>
        /// Looks up the delegation by the key from SolicitudEncBaja and keeps its description. A
        /// null DAO result leaves sDescDelegacion unchanged and returns false.
        /// </summary>
        private bool BuscarDelegacion()
        {
            bool respuesta = false;

            var delegacionDao = new DelegacionDao(sqlConnection, sqlTransaction);
            var delegacionDto = new DelegacionDto();

            // Only the key is set on a fresh DTO; the object the DAO returns then replaces it.
            delegacionDto.sCveDelegacion = SolicitudEncBaja.sCveDelegacion;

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
        /// Sets both the delegation and locality keys from SolicitudEncBaja before the lookup. On a
        /// null result, sDescLocalidad keeps its previous value and false is returned.
        /// </summary>
        private bool BuscarLocalidad()
        {
            bool respuesta = false;

            var locDao = new LocalidadDao(sqlConnection, sqlTransaction);
            var locDto = new LocalidadDto();

            locDto.sCveDelegacion = SolicitudEncBaja.sCveDelegacion;
            locDto.sCveLocalidad = SolicitudEncBaja.sCveLocalidad;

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
