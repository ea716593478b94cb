#region Using

using System;
using System.Collections;
using BELDETOR.Dto.BDSIAGSync;
using Newtonsoft.Json;
#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for PersonalDatosAcademicosRows.
    /// </summary>
    public class PersonalDatosAcademicosRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of PersonalDatosAcademicosDtoSync records; Arreglo sends them as JSON text
        /// instead of as objects.
        /// </summary>
        public PersonalDatosAcademicosRows()
        {
        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(PersonalDatosAcademicosDtoSync item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new PersonalDatosAcademicosDtoSync this[Int32 index]
        {
            // Throws InvalidCastException if an element of another type was stored through
            // ArrayList members.
            get { return (PersonalDatosAcademicosDtoSync)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de cadenas JSON
        /// </summary>
        public string[] Arreglo()
        {
            // Each element becomes one JSON string in the same order; an empty list yields an
            // empty array.
            string[] arreglo = new string[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = JsonConvert.SerializeObject(this[i]);
            return arreglo;
        }
    }
}
