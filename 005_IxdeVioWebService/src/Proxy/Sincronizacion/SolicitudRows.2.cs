#region Using

using System;
using System.Collections;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for SolicitudRows.
    /// </summary>
    public class SolicitudRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of SolicitudDto records built on ArrayList, which keeps items in insertion
        /// order.
        /// </summary>
        public SolicitudRows()
        {

        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(SolicitudDto item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new SolicitudDto this[Int32 index]
        {
            // Throws InvalidCastException if a different type was added through untyped members.
            get { return (SolicitudDto)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de clases SolicitudDto
        /// </summary>
        public SolicitudDto[] Arreglo()
        {
            // The array is sized by Count, so an empty list yields an empty array; the elements
            // are the same references.
            SolicitudDto[] arreglo = new SolicitudDto[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = this[i];
            return arreglo;
        }
    }
}
