#region Using

using System;
using System.Collections;
using BELDETOR.Dto.BDSIAGSync;
using Newtonsoft.Json;
#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for PersonalIdiomasRows.
    /// </summary>
    public class PersonalIdiomasRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of PersonalIdiomasDtoSync records; Arreglo returns JSON strings, not DTO
        /// instances.
        /// </summary>
        public PersonalIdiomasRows()
        {
        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(PersonalIdiomasDtoSync item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new PersonalIdiomasDtoSync this[Int32 index]
        {
            // Throws InvalidCastException when a stored element is not a PersonalIdiomasDtoSync.
            get { return (PersonalIdiomasDtoSync)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de cadenas JSON
        /// </summary>
        public string[] Arreglo()
        {
            // One JSON string per element in list order; an empty list gives a zero-length array.
            string[] arreglo = new string[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = JsonConvert.SerializeObject(this[i]);
            return arreglo;
        }
    }
}
