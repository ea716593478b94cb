/*
 * Collects AseguradoDto rows in an ArrayList with typed add and index access, then hands them out
 * through Arreglo as an AseguradoDto array in insertion order.
 */
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class AseguradoRows : ArrayList
    {
        public AseguradoRows() 
        {
        }

        public int Agregar(AseguradoDto item)
        {
            return (base.Add(item));
        }

        public AseguradoDto this[int index]
        {
            get { return (AseguradoDto)base[index]; }
            set { base[index] = value; }
        }

        public AseguradoDto[] Arreglo()
        {
            // Sized to Count, so an empty list gives a zero-length array; element i is this[i].
            AseguradoDto[] lista = new AseguradoDto[this.Count];

            for (int i = 0; i < this.Count; i++)
            {
                lista[i] = this[i];
            }


            return lista;
        }
    }
}
