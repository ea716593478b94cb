#region Using

using System;
using System.Collections;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for SalaNinoRows.
    /// </summary>
    public class SalaNinoRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of SalaNinoDto records; other object types can still enter through the
        /// inherited ArrayList members.
        /// </summary>
        public SalaNinoRows()
        {

        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(SalaNinoDto item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new SalaNinoDto this[Int32 index]
        {
            // Throws InvalidCastException when the stored element is not a SalaNinoDto.
            get { return (SalaNinoDto)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de clases SalaNinoDto
        /// </summary>
        public SalaNinoDto[] Arreglo()
        {
            // Copies the references in order; an empty list returns a zero-length array.
            SalaNinoDto[] arreglo = new SalaNinoDto[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = this[i];
            return arreglo;
        }
    }
}
