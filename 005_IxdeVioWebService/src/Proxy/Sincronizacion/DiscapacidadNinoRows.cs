/*
 * Stores DiscapacidadNinoDtoSync rows and exports them through Arreglo as JSON text, one string
 * per row, in insertion order.
 */
using BELDETOR.Dto.BDSIAGSync;
using Newtonsoft.Json;
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class DiscapacidadNinoRows : ArrayList
    {
        public DiscapacidadNinoRows()
        {
        }

        public int Agregar(DiscapacidadNinoDtoSync item)
        {
            return (base.Add(item));
        }

        public DiscapacidadNinoDtoSync this[int index]
        {
            get { return (DiscapacidadNinoDtoSync)base[index]; }
            set { base[index] = value; }
        }

        public string[] Arreglo()
        {
            // Length equals Count, so an empty list yields an empty string array rather than null.
            string[] resS = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                resS[i] = JsonConvert.SerializeObject(this[i]);
            }
            return resS;
        }
    }
}
