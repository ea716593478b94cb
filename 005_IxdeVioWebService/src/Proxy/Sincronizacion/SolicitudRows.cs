/*
 * A list of SolicitudDto items built on ArrayList. Agregar appends an item through base.Add and
 * returns its index, the indexer casts each element back, and Arreglo copies the elements into a
 * typed array.
 */
namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{

    using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
    public class SolicitudRows : System.Collections.ArrayList
    {
        public SolicitudRows() { }

        public int Agregar(SolicitudDto item)
        {
            return base.Add(item);
        }

        public new SolicitudDto this[int index]
        {
            get
            {
                // Throws InvalidCastException if a non-SolicitudDto object was stored through the
                // inherited Add(object).
                return (SolicitudDto)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
        /// <summary>
        /// Preserves list order. An empty list returns a zero-length array.
        /// </summary>
        public SolicitudDto[] Arreglo()
        {
            var arreglo = new SolicitudDto[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                arreglo[i] = this[i];
            }
            return arreglo;
        }
    }

}
