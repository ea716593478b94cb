/*
 * A list of VersionDtoSync items built on ArrayList. Unlike the other row lists, Arreglo does not
 * return the objects themselves: it returns each item serialized to a JSON string with
 * Newtonsoft.Json.
 */
namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    using Newtonsoft.Json;

    using BELDETOR.Dto.BDSIAGSync;

    public class VersionRows : System.Collections.ArrayList
    {
        public VersionRows() { }

        public int Agregar(VersionDtoSync item)
        {
            return this.Add(item);
        }

        public new VersionDtoSync this[int index]
        {
            get
            {
                // Throws InvalidCastException if the inherited Add(object) stored something that
                // is not a VersionDtoSync.
                return (VersionDtoSync)base[index];
            }
            set
            {
                base[index] = value;
            }
        }

        /// <summary>
        /// Serializes each item in list order, so string i is the JSON of element i. An empty list
        /// gives an empty string array.
        /// </summary>
        public string[] Arreglo()
        {
            var arreglo = new string[this.Count];
            for (var i = 0; i < this.Count; i++)
            {
                arreglo[i] = JsonConvert.SerializeObject(this[i]);
            }
            return arreglo;
        }
    }
}
