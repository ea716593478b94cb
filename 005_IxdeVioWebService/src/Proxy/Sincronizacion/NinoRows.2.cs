#region Using

using System;
using System.Collections;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for NinoRows.
    /// </summary>
    public class NinoRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of NinoDto records; other object types can still enter through the inherited
        /// ArrayList members.
        /// </summary>
        public NinoRows()
        {

        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(NinoDto item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new NinoDto this[Int32 index]
        {
            // Throws InvalidCastException when the stored element is not a NinoDto.
            get { return (NinoDto)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de clases NinoDto
        /// </summary>
        public NinoDto[] Arreglo()
        {
            // The array is sized from Count, so an empty list yields an empty array rather than
            // null.
            NinoDto[] arreglo = new NinoDto[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = this[i];
            return arreglo;
        }
    }


}
