#region Using

using System;
using System.Collections;
using BELDETOR.Dto.BDSIAGSync;
using Newtonsoft.Json;
#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for PersonalDatosComplementaRows.
    /// </summary>
    public class PersonalDatosComplementaRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of PersonalDatosComplementaDtoSync records that are sent to the service as
        /// JSON strings.
        /// </summary>
        public PersonalDatosComplementaRows()
        {
        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(PersonalDatosComplementaDtoSync item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new PersonalDatosComplementaDtoSync this[Int32 index]
        {
            // The cast throws InvalidCastException when an element of another type is present.
            get { return (PersonalDatosComplementaDtoSync)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de cadenas JSON
        /// </summary>
        public string[] Arreglo()
        {
            // One JsonConvert string per element, in list order; an empty list returns a
            // zero-length array.
            string[] arreglo = new string[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = JsonConvert.SerializeObject(this[i]);
            return arreglo;
        }
    }
}
