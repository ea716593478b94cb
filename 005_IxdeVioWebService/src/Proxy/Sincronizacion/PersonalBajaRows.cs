/*
 * A list of PersonalBajaDto items built on ArrayList. Agregar appends an item and returns its
 * index, the indexer casts elements back to the DTO type, and Arreglo turns the list into a typed
 * array.
 */
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class PersonalBajaRows : System.Collections.ArrayList
    {
        public PersonalBajaRows() { }

        public int Agregar(PersonalBajaDto item)
        {
            return this.Add(item);
        }

        public new PersonalBajaDto this[int index]
        {
            get
            {
                // Throws InvalidCastException when the element is not a PersonalBajaDto, for
                // example one added through the inherited Add(object).
                return (PersonalBajaDto)base[index];
            }
            set
            {
                base[index] = value;
            }
        }

        /// <summary>
        /// Element i of the list becomes element i of the array. An empty list gives a zero-length
        /// array.
        /// </summary>
        public PersonalBajaDto[] Arreglo()
        {
            var arreglo = new PersonalBajaDto[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                arreglo[i] = this[i];
            }
            return arreglo;
        }
    }

}
