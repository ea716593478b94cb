/*
 * Wraps the generated synchronization client so callers can push data from a unit to the central
 * server, pull updates back, and fetch data sets or run a service test. The constructor loads an
 * InformacionGuarderia, takes over its exception list, and fills the authorization header and URL
 * only when that list is empty. Every other method forwards its argument to the matching client
 * call and returns the reply unchanged, so callers should check GetListException before making
 * calls.
 */
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using System.Data;
using BELDETOR.Framework.Exceptions;

namespace IxdeVio.Web.Service.Proxy
{
    public class ProxySync
    {
        
        public ExceptionList GetListException() { return this.listException; }

        #region "Declaración de Variables" 

        private ExceptionList listException = new ExceptionList();
        BeldetorSyncSmartClient ws = new BeldetorSyncSmartClient();

        #endregion

        #region "Constructor" 

        public ProxySync(string url)
        {
            string processPath = string.Empty;
            InformacionGuarderia infoGuarderia = new InformacionGuarderia();

            // This replaces the empty list created with the field, so GetListException reports
            // whatever InformacionGuarderia collected while loading.
            listException = infoGuarderia.GetListException();

            // When any exception was recorded, neither the header nor the given url is applied to
            // ws.
            if (listException.Count == 0)
            {
                ws.AutorizacionHeaderValue = new AutorizacionHeader();
                ws.AutorizacionHeaderValue.ClaveDelegacion = infoGuarderia.ClaveDelegacion;
                ws.AutorizacionHeaderValue.ClaveEsquema = infoGuarderia.ClaveEsquema;
                ws.AutorizacionHeaderValue.ClaveLocalidad = infoGuarderia.ClaveLocalidad;
                ws.AutorizacionHeaderValue.ClaveNumUnidad = infoGuarderia.ClaveNumUnidad;
                ws.AutorizacionHeaderValue.IdApp = infoGuarderia.IdApp;
                ws.Url = url;
            }
        }

        #endregion

        #region "Métodos"
        public ResultadoSyncClienteCentral SyncUnidadACentral(DatosSync DatosActualizar)
        {
            return ws.SyncUnidadACentral(DatosActualizar);
        }

        public DatosSync SyncCentralAUnidad(VersionCliente VersionActual)
        {
            return ws.SyncCentralAUnidad(VersionActual);
        }

        public DataSet DataUnidad()
        {
           return ws.DataUnidad();
        }

        public DataSet ConfiguracionInicial(ConfigInicialId Identifica)
        {
            return ws.ConfiguracionInicial(Identifica);
        }

        public string DataHistorico(DataSet DSMov) { return ws.DataHistorico(DSMov); }

        public string PruebaServicios()
        {
            return ws.PruebaServicios();
        }
        
        #endregion

    }
}
