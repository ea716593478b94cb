/*
 * Reads the closing-period records that match the month and year of the given VigenciaDto, sends
 * each one to the remote Vigencia web service at the supplied URL, and marks it as notified in the
 * database. The DAO shares the base-class connection and transaction, and IsTransactional returns
 * true, so the search and every update belong to one transaction. The authorization header is
 * built once from InformacionGuarderia before the loop and reused for every call.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using BELDETOR.Command;
using IxdeVio.Web.Service.wsVigencia;

namespace IxdeVio.Web.Service.Proxy.Vigencia
{
    public class WebServicesPeriodoCerradoPorMesAnioCmd : AbstractCmd
    {
        private VigenciaDto dtoVigencias;
        private String urlWS;
        private List<PRE_VigenciaDerechoCierreDto> listVigenciaDerechoCierre = new List<PRE_VigenciaDerechoCierreDto>();
        private wsVigencia.Vigencia wService = new wsVigencia.Vigencia();
       
        public WebServicesPeriodoCerradoPorMesAnioCmd(VigenciaDto dto, String url)
        {
            dtoVigencias = dto;
            urlWS = url;
            this.bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "WebServicesPeriodoCerradoPorMesAnioCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoVigencias.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            Boolean blnAceptado = true;
            RRE_VigengiaDerechosCierresDao Dao = new RRE_VigengiaDerechosCierresDao(base.sqlConnection, base.sqlTransaction);
            // This replaces the field's initial empty list; if the search finds nothing, the loop
            // does not run and the method returns true.
            listVigenciaDerechoCierre = Dao.SEARCH_PERIODO_POR_MES_ANIO(dtoVigencias);
            wService.Url = urlWS;
            VigenciaDerechoCierreRowDto insertarCierre;
            InformacionGuarderia varSesion = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = varSesion.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = varSesion.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = varSesion.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = varSesion.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = varSesion.IdApp;
            
            foreach (PRE_VigenciaDerechoCierreDto cierre in listVigenciaDerechoCierre)
            {
                // A failure in the service call or in the update for one record is swallowed, and
                // the loop moves on to the next record; bNotificacionEnviada and the update come
                // after the call, so a record whose call throws is left unmarked.
                try
                {
                    insertarCierre = new VigenciaDerechoCierreRowDto();
                    insertarCierre.Anio = cierre.iAnio;
                    insertarCierre.Cerrado = cierre.bCerrado;
                    insertarCierre.FechaFin = cierre.dFechaFin;
                    insertarCierre.FechaInicio = cierre.dFechaInicio;
                    insertarCierre.Mes = cierre.iMes;
                    insertarCierre.Periodo = cierre.iPeriodo;
                    wService.ActualizarCierre(insertarCierre);
                    cierre.bNotificacionEnviada = true;
                    blnAceptado = Dao.UPDATE_NOTIFICACION_ENVIADA(cierre);
                }
                catch { }
            }
            
            // Only the outcome of the last update that ran is returned, because each update
            // overwrites the earlier value; the value stays true when every record throws.
            return blnAceptado;
        }       

    }

}
