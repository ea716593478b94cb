/*
 * A list of PersonalSalaDto items built on ArrayList. Agregar appends an item and returns its
 * index, the indexer casts stored objects back to the DTO type, and Arreglo copies them into a
 * typed array.
 */
namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;

    public class PersonalSalaRows : System.Collections.ArrayList
    {
        public PersonalSalaRows() { }

        public int Agregar(PersonalSalaDto item)
        {
            return this.Add(item);
        }

        public new PersonalSalaDto this[int index]
        {
            get
            {
                // Throws InvalidCastException if the inherited Add(object) stored some other type
                // at this index.
                return (PersonalSalaDto)base[index];
            }
            set
            {
                base[index] = value;
            }
        }

        /// <summary>
        /// Preserves list order. An empty list gives a zero-length PersonalSalaDto array.
        /// </summary>
        public PersonalSalaDto[] Arreglo()
        {
            var arreglo = new PersonalSalaDto[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                arreglo[i] = this[i];
            }
            return arreglo;
        }
    }

}
