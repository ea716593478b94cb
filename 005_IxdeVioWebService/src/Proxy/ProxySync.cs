/*
 * Wraps a generated SOAP client that moves data between this unit and the central system, and
 * forwards each call unchanged to the single client held in ws. The constructor reads the unit's
 * identity keys from InformacionGuarderia, copies them into the client's authorization header and
 * sets the endpoint URL. It does this only when reading that identity recorded no exceptions.
 * Callers can check GetListException after construction to learn whether the header and URL were
 * applied before they invoke any forwarding method.
 */
namespace IxdeVio.Web.Service.Proxy {
    using System;
    using System.Data;
    using System.Data.SqlClient;
    using BELDETOR.Dto;

    using BELDETOR.Dto.Ubicacion;

    using BELDETOR.Error;
    using BELDETOR.Dao;
    using BELDETOR.Dao.Ubicacion;
    using BELDETOR.Framework.Exceptions;
    using BELDETOR.Dao.WebServices;

    public class ProxySync
    {
        private ExceptionList listException = new ExceptionList();
        /// <summary>
        /// One client instance is shared by every forwarding method, and its header and Url are set
        /// once in the constructor.
        /// </summary>
        IxdeVio.Web.Service.wsBeldetorSyncSmartClient.BeldetorSyncSmartClient ws = new IxdeVio.Web.Service.wsBeldetorSyncSmartClient.BeldetorSyncSmartClient();

        public ExceptionList GetListException()
        {
            return listException;
        }

        public ProxySync(String url)
        {
            String bdConnString = String.Empty;
            InformacionGuarderia igd = new InformacionGuarderia();
            // The exception list from InformacionGuarderia replaces the empty list made by the
            // field initializer, so a failed identity lookup shows through GetListException.
            listException = igd.GetListException();
            // If any exception was recorded, the header stays unset and ws keeps its default Url,
            // so later calls go out without the unit's keys.
            if (listException.Count == 0)
            {
                ws.AutorizacionHeaderValue = new IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AutorizacionHeader();
                ws.AutorizacionHeaderValue.ClaveDelegacion = igd.ClaveDelegacion;
                ws.AutorizacionHeaderValue.ClaveEsquema = igd.ClaveEsquema;
                ws.AutorizacionHeaderValue.ClaveLocalidad = igd.ClaveLocalidad;
                ws.AutorizacionHeaderValue.ClaveNumUnidad = igd.ClaveNumUnidad;
                ws.AutorizacionHeaderValue.IdApp = igd.IdApp;
                ws.Url = url;
            }
        }
        
        public IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ResultadoSyncClienteCentral SyncUnidadACentral(IxdeVio.Web.Service.wsBeldetorSyncSmartClient.DatosSync DatosActualizar)
        {
            return ws.SyncUnidadACentral(DatosActualizar);
        }

        public IxdeVio.Web.Service.wsBeldetorSyncSmartClient.DatosSync SyncCentralAUnidad(IxdeVio.Web.Service.wsBeldetorSyncSmartClient.VersionCliente VersionActual)
        {
            return ws.SyncCentralAUnidad(VersionActual);
        }

        public DataSet DataUnidad()
        {
            return ws.DataUnidad();
        }

        public DataSet ConfiguracionInicial(IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConfigInicialId Identifica)
        {
            return ws.ConfiguracionInicial(Identifica);
        }
        public string DataHistorico(DataSet DSMov)
        {
            return ws.DataHistorico(DSMov);
        }
        public string PruebaServicios()
        {
            return ws.PruebaServicios();
        }
    }
}
