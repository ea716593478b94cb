using System.Collections;
using BELDETOR.Dto.BDSIAGSync;
using Newtonsoft.Json;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// List of DocumentosNinoDtoSync records that are sent to the service as JSON strings.
    /// </summary>
    public class DocumentosNinoRows : ArrayList
    {
        /// <summary>
        /// One JSON string per element in list order.
        /// </summary>
        public string[] Arreglo()
        {
            string[] arreglo = new string[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = JsonConvert.SerializeObject((DocumentosNinoDtoSync)base[i]);
            return arreglo;
        }
    }
}
