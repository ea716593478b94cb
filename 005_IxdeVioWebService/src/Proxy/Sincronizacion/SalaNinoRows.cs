/*
 * A list of SalaNinoDto items built on ArrayList. Agregar appends an item and returns its index,
 * the indexer casts each element back, and Arreglo copies the contents into a SalaNinoDto array.
 */
namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;

    public class SalaNinoRows : System.Collections.ArrayList
    {
        public SalaNinoRows() { }

        public int Agregar(SalaNinoDto item)
        {
            return this.Add(item);
        }

        public new SalaNinoDto this[int index]
        {
            get
            {
                // Throws InvalidCastException for an element that is not a SalaNinoDto, for
                // example one added through the inherited Add(object).
                return (SalaNinoDto)base[index];
            }
            set
            {
                base[index] = value;
            }
        }

        /// <summary>
        /// Copies element i to index i. An empty list returns a zero-length array.
        /// </summary>
        public SalaNinoDto[] Arreglo()
        {
            var arreglo = new SalaNinoDto[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                arreglo[i] = this[i];
            }
            return arreglo;
        }
    }
}
