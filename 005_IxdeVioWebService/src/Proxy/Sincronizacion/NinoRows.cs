/*
 * A list of NinoDto items built on ArrayList. Agregar appends an item and returns its index, the
 * indexer casts each element back, and Arreglo copies everything into a NinoDto array.
 */
namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
    public class NinoRows : System.Collections.ArrayList
    {
        public NinoRows() { }

        public int Agregar(NinoDto item)
        {
            return this.Add(item);
        }

        public new NinoDto this[int index]
        {
            get
            {
                // A non-NinoDto element added through the inherited Add(object) makes this cast
                // throw.
                return (NinoDto)base[index];
            }
            set
            {
                base[index] = value;
            }
        }

        /// <summary>
        /// Keeps the list order. An empty list gives a zero-length array.
        /// </summary>
        public NinoDto[] Arreglo()
        {
            var arreglo = new NinoDto[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                arreglo[i] = this[i];
            }
            return arreglo;
        }
    }
}
