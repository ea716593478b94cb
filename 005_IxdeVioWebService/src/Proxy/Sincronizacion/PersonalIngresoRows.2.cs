#region Using

using System;
using System.Collections;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;

#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for PersonalIngresoRows.
    /// </summary>
    public class PersonalIngresoRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of PersonalIngresoDto records built on ArrayList, which keeps items in
        /// insertion order.
        /// </summary>
        public PersonalIngresoRows()
        {
        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(PersonalIngresoDto item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new PersonalIngresoDto this[Int32 index]
        {
            // Throws InvalidCastException if a foreign type was added through the untyped
            // ArrayList members.
            get { return (PersonalIngresoDto)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de clases PersonalIngresoDto
        /// </summary>
        public PersonalIngresoDto[] Arreglo()
        {
            // A fresh array sized by Count, so an empty list gives an empty array; the elements
            // are the same references.
            PersonalIngresoDto[] arreglo = new PersonalIngresoDto[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = this[i];
            return arreglo;
        }

    }
}
