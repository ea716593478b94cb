#region Using

using System;
using System.Collections;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;

#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for IndicadorPersonalSyncRows.
    /// </summary>
    public class IndicadorPersonalSyncRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Holds IndicadorPersonalSyncDto items; Agregar only accepts that type, but the inherited
        /// ArrayList.Add still takes any object.
        /// </summary>
        public IndicadorPersonalSyncRows()
        {
        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(IndicadorPersonalSyncDto item)
        {
            // Returns the zero-based index where the item landed, as ArrayList.Add does.
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new IndicadorPersonalSyncDto this[Int32 index]
        {
            // The cast throws InvalidCastException if a non-matching object was stored through the
            // untyped ArrayList members.
            get { return (IndicadorPersonalSyncDto)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de clases IndicadorPersonalSyncDto
        /// </summary>
        public IndicadorPersonalSyncDto[] Arreglo()
        {
            // Builds a new array of Count elements, so an empty list gives a zero-length array,
            // never null.
            IndicadorPersonalSyncDto[] arreglo = new IndicadorPersonalSyncDto[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = this[i];
            return arreglo;
        }

    }
}
