#region Using

using System;
using System.Collections;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for PersonalSalaRows.
    /// </summary>
    public class PersonalSalaRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of PersonalSalaDto records built on ArrayList, which keeps items in insertion
        /// order.
        /// </summary>
        public PersonalSalaRows()
        {

        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(PersonalSalaDto item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new PersonalSalaDto this[Int32 index]
        {
            // Throws InvalidCastException if something other than a PersonalSalaDto was stored.
            get { return (PersonalSalaDto)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de clases PersonalSalaDto
        /// </summary>
        public PersonalSalaDto[] Arreglo()
        {
            // Builds a new array sized by Count; an empty list returns an empty array, not null.
            PersonalSalaDto[] arreglo = new PersonalSalaDto[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = this[i];
            return arreglo;
        }
    }


}
