/*
 * A list of IndicadorPersonalSyncDto items built on ArrayList. Agregar appends an item, the
 * indexer casts each element back to the DTO type, and Arreglo copies the elements into a typed
 * array.
 */
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class IndicadorPersonalSyncRows : System.Collections.ArrayList
    {
        public IndicadorPersonalSyncRows() { }

        public int Agregar(IndicadorPersonalSyncDto item)
        {
            return this.Add(item);
        }

        public new IndicadorPersonalSyncDto this[int index]
        {
            get
            {
                // Throws InvalidCastException if a non-DTO object was added through the inherited
                // Add(object).
                return (IndicadorPersonalSyncDto)base[index];
            }
            set
            {
                base[index] = value;
            }
        }

        /// <summary>
        /// Copies the elements in list order. An empty list gives a zero-length array.
        /// </summary>
        public IndicadorPersonalSyncDto[] Arreglo()
        {
            var arreglo = new IndicadorPersonalSyncDto[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                arreglo[i] = this[i];
            }
            return arreglo;
        }
    }

}
