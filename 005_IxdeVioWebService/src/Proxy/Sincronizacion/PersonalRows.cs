/*
 * A list of PersonalDto items built on ArrayList. Agregar appends an item and returns its index,
 * the indexer casts elements back to PersonalDto, and Arreglo copies them into a typed array.
 */
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class PersonalRows : System.Collections.ArrayList
    {
        public PersonalRows() { }

        public int Agregar(PersonalDto item)
        {
            return this.Add(item);
        }

        public new PersonalDto this[int index]
        {
            get
            {
                // The cast throws if a different type entered the list through the inherited
                // Add(object).
                return (PersonalDto)base[index];
            }
            set
            {
                base[index] = value;
            }
        }


        /// <summary>
        /// Walks the list in order through the typed indexer. An empty list gives a zero-length
        /// array.
        /// </summary>
        public PersonalDto[] Arreglo()
        {
            var arreglo = new PersonalDto[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                arreglo[i] = this[i];
            }
            return arreglo;
        }
    }

}
