/*
 * A list of PersonalIngresoDto items built on ArrayList. Agregar appends an item and returns its
 * index, the indexer casts stored objects back to the DTO type, and Arreglo copies them into a
 * typed array.
 */
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class PersonalIngresoRows : System.Collections.ArrayList
    {
        public PersonalIngresoRows() { }

        public int Agregar(PersonalIngresoDto item)
        {
            return this.Add(item);
        }

        public new PersonalIngresoDto this[int index]
        {
            get
            {
                // Throws InvalidCastException if something other than a PersonalIngresoDto was
                // stored through the inherited Add(object).
                return (PersonalIngresoDto)base[index];
            }
            set
            {
                base[index] = value;
            }
        }

        /// <summary>
        /// Copies in list order through the typed indexer. An empty list returns a zero-length
        /// array.
        /// </summary>
        public PersonalIngresoDto[] Arreglo()
        {
            var arreglo = new PersonalIngresoDto[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                arreglo[i] = this[i];
            }
            return arreglo;
        }
    }
}
