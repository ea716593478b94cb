/*
 * Keeps BajaDto rows in an ArrayList and produces a BajaDto array of them, index for index,
 * through Arreglo.
 */
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class BajaRows : ArrayList
    {
        public BajaRows()
        {
        }

        public int Agregar(BajaDto item)
        {
            return (base.Add(item));
        }

        public BajaDto this[int index]
        {
            // The cast fails with InvalidCastException for any non-BajaDto object stored via the
            // base ArrayList.
            get { return (BajaDto)base[index]; }
            set { base[index] = value; }
        }

        public BajaDto[] Arreglo()
        {
            BajaDto[] lista = new BajaDto[this.Count];

            for (int i = 0; i < this.Count; i++)
            {
                lista[i] = this[i];
            }


            return lista;
        }
    }
}
