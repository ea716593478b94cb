#region Using

using System;
using System.Collections;
using BELDETOR.Dto.BDSIAGSync;
using Newtonsoft.Json;

#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for VersionRows.
    /// </summary>
    public class VersionRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of VersionDtoSync records that are sent to the service as JSON strings.
        /// </summary>
        public VersionRows()
        {
        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(VersionDtoSync item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new VersionDtoSync this[Int32 index]
        {
            // Throws InvalidCastException if a foreign type was stored through ArrayList members.
            get { return (VersionDtoSync)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de cadenas JSON
        /// </summary>
        public string[] Arreglo()
        {
            // Serializes each element to one JSON string in order; an empty list gives an empty
            // array.
            string[] arreglo = new string[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = JsonConvert.SerializeObject(this[i]);
            return arreglo;
        }

    }
}
