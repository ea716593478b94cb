#region Using

using System;
using System.Collections;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;

#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for PersonalBajaRows.
    /// </summary>
    public class PersonalBajaRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of PersonalBajaDto records built on ArrayList, which keeps items in insertion
        /// order.
        /// </summary>
        public PersonalBajaRows()
        {
        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(PersonalBajaDto item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new PersonalBajaDto this[Int32 index]
        {
            // The cast fails with InvalidCastException if something other than a PersonalBajaDto
            // was added by an untyped path.
            get { return (PersonalBajaDto)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de clases PersonalBajaDto
        /// </summary>
        public PersonalBajaDto[] Arreglo()
        {
            // Copies references into a fresh array; an empty list gives a zero-length array.
            PersonalBajaDto[] arreglo = new PersonalBajaDto[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = this[i];
            return arreglo;
        }

    }
}
