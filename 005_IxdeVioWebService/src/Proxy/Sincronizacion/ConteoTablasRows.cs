using System.Collections;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// List of the service's ConteoTablasDto records (table row counts) sent to InsertaRegistroSync.
    /// </summary>
    public class ConteoTablasRows : ArrayList
    {
        public ConteoTablasDto[] Arreglo()
        {
            ConteoTablasDto[] lista = new ConteoTablasDto[this.Count];

            for (int i = 0; i < this.Count; i++)
            {
                lista[i] = (ConteoTablasDto)base[i];
            }

            return lista;
        }
    }
}
