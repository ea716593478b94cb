#region Using

using System;
using System.Collections;
using BELDETOR.Dto.BDSIAGSync;
using Newtonsoft.Json;

#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for SubdelegacionesRows.
    /// </summary>
    public class SubdelegacionesRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of SubdelegacionesDtoSync records that are sent to the service as JSON
        /// strings.
        /// </summary>
        public SubdelegacionesRows()
        {
        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(SubdelegacionesDtoSync item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new SubdelegacionesDtoSync this[Int32 index]
        {
            // Throws InvalidCastException when a stored element is of another type.
            get { return (SubdelegacionesDtoSync)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de cadenas JSON
        /// </summary>
        public string[] Arreglo()
        {
            // One JsonConvert string per element in list order; an empty list gives a zero-length
            // array.
            string[] arreglo = new string[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = JsonConvert.SerializeObject(this[i]);
            return arreglo;
        }

    }
}
