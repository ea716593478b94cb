/*
 * Holds two commands built on AbstractCmd. Both declare themselves transactional, accept any
 * input, set bIsEncrypted, and do their work in PerformOperation using the sqlConnection and
 * sqlTransaction members inherited from AbstractCmd. WebServicesCierrePeriodoCmd reads the open
 * closing periods, reports each one to the wsVigencia ActualizarCierre call, and marks its
 * notification as sent. WebServicesInicioCmd recalculates the closing periods from the unit's
 * start date or from the current time.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto.WebServices;
using System.Data.SqlClient;
using BELDETOR.Dto;
using IxdeVio.Web.Service.wsVigencia;

namespace IxdeVio.Web.Service.Proxy.Vigencia
{
   public class WebServicesCierrePeriodoCmd: AbstractCmd
    {
        #region "Declaración de Variables"

        VigenciaDto dtoVigencias = null;

        List<PRE_VigenciaDerechoCierreDto> listVigenciaDerechoCierre = new List<PRE_VigenciaDerechoCierreDto>();

        private wsVigencia.Vigencia wService = new wsVigencia.Vigencia();


        #endregion

        #region "Constructor"

        public WebServicesCierrePeriodoCmd(VigenciaDto dto,string url)
        {
            dtoVigencias = dto;
            urlWS = url;
            this.bIsEncrypted = true;
        }

        #endregion

        #region "Propiedades"

        /// <summary>
        /// Set in the constructor and applied to the service just before the calls in
        /// PerformOperation.
        /// </summary>
        private string urlWS;

        #endregion
        #region "Métodos"

        protected override string GetName()
        {
            return "WebServicesCierrePeriodoCmd";
        }

        protected override string GetArgumentString()
        {
            return this.dtoVigencias.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean resultado = true;

            RRE_VigengiaDerechosCierresDao daoVD = new RRE_VigengiaDerechosCierresDao(this.sqlConnection, this.sqlTransaction);
            // The open periods are filtered by the VigenciaDto given to the constructor.
            listVigenciaDerechoCierre = daoVD.SEARCH_PERIODOS_ABIERTOS(this.dtoVigencias);

            wService.Url = this.urlWS;
            VigenciaDerechoCierreRowDto vigenciaDCR;

            InformacionGuarderia infoGuarderia = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = infoGuarderia.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = infoGuarderia.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = infoGuarderia.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = infoGuarderia.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = infoGuarderia.IdApp;

            // Each period has its own try block, so a failed service call or update skips only
            // that period and leaves its flag unsent. resultado keeps only the last successful
            // update's return. For example, false then true ends as true, and an empty list
            // returns true.
            foreach (PRE_VigenciaDerechoCierreDto item in listVigenciaDerechoCierre)
            {
                try
                {
                    vigenciaDCR = new VigenciaDerechoCierreRowDto();
                    vigenciaDCR.Anio = item.iAnio;
                    vigenciaDCR.Cerrado = item.bCerrado;
                    vigenciaDCR.FechaFin = item.dFechaFin;
                    vigenciaDCR.FechaInicio = item.dFechaInicio;
                    vigenciaDCR.Mes = item.iMes;
                    vigenciaDCR.Periodo = item.iPeriodo;

                    wService.ActualizarCierre(vigenciaDCR);

                    // The flag is set before the update so the stored row records that the
                    // notification was sent.
                    item.bNotificacionEnviada = true;
                    resultado = daoVD.UPDATE_NOTIFICACION_ENVIADA(item);
                }
                catch {
                    // No actualiza el estatus por qué no se pudo consectar al ws
                }
                
            }

            return resultado;
        }

        #endregion
    }

    public class WebServicesInicioCmd : AbstractCmd
    {
        #region "Declaraciones de variables"
        BELDETOR.Dto.UnidadDto dtoUnidad = null;

        long countRows;

        BELDETOR.Dto.UnidadDto dtoUnidadResult = null;
        #endregion

        #region "Constructor"
        public WebServicesInicioCmd(UnidadDto dto)
        {
            dtoUnidad = dto;
            this.bIsEncrypted = true;
        }
        #endregion

        #region "Métodos"

        protected override string GetName()
        {
            return "WebServicesInicioCmd";
        }

        protected override string GetArgumentString()
        {
            return this.dtoUnidad.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Counts the existing closing rows and reads the unit's start date. Both branches call
        /// CALCULA_PERIODOS_CIERRE, and they differ only in the start date used.
        /// </summary>
        protected override Boolean PerformOperation()
        {
            Boolean resultado = true;
            RRE_VigengiaDerechosCierresDao daoVD = new RRE_VigengiaDerechosCierresDao(this.sqlConnection, this.sqlTransaction);
            UnidadDao daoUnidad = new UnidadDao(this.sqlConnection, this.sqlTransaction);

            this.countRows = daoVD.COUNT_ROWS_VIGENCIA_DERECHOS_CIERRES();
            this.dtoUnidadResult = daoUnidad.GET_FECHA_INICIO();

            if (countRows == 0)
            {
                // With no closing rows yet, periods are calculated from the start date stored for
                // the unit.
                resultado = daoVD.CALCULA_PERIODOS_CIERRE(this.dtoUnidadResult);
            }
            else
            {
                // When rows already exist, the stored start date is replaced with the current time
                // before the calculation.
                dtoUnidadResult.dFechaInicio = System.DateTime.Now;
                resultado = daoVD.CALCULA_PERIODOS_CIERRE(this.dtoUnidadResult);
            }
            return resultado;
        }
        #endregion
    }
}
