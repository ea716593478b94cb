#region Using

using System;
using System.Collections;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for PersonalRows.
    /// </summary>
    public class PersonalRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of PersonalDto records; other object types can still enter through the
        /// inherited ArrayList members.
        /// </summary>
        public PersonalRows()
        {

        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(PersonalDto item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new PersonalDto this[Int32 index]
        {
            // Throws InvalidCastException when a stored element is not a PersonalDto.
            get { return (PersonalDto)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de clases PersonalDto
        /// </summary>
        public PersonalDto[] Arreglo()
        {
            // Copies references in order; an empty list yields a zero-length array.
            PersonalDto[] arreglo = new PersonalDto[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = this[i];
            return arreglo;
        }
    }


}
