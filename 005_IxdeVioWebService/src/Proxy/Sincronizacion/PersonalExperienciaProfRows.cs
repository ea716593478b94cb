#region Using

using System;
using System.Collections;
using BELDETOR.Dto.BDSIAGSync;
using Newtonsoft.Json;
#endregion

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Summary description for PersonalExperienciaProfRows.
    /// </summary>
    public class PersonalExperienciaProfRows : ArrayList
    {
        #region Constructors

        /// <summary>
        /// Typed list of PersonalExperienciaProfDtoSync records that are sent to the service as
        /// JSON strings.
        /// </summary>
        public PersonalExperienciaProfRows()
        {
        }

        #endregion


        /// <summary>
        /// Metodo para agregar un elemento
        /// </summary>
        public Int32 Agregar(PersonalExperienciaProfDtoSync item)
        {
            return base.Add(item);
        }


        /// <summary>
        /// Get/Set value
        /// </summary>
        public new PersonalExperienciaProfDtoSync this[Int32 index]
        {
            // Throws InvalidCastException if an untyped Add stored a different type.
            get { return (PersonalExperienciaProfDtoSync)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Metodo para convertir a arreglo de cadenas JSON
        /// </summary>
        public string[] Arreglo()
        {
            // Produces one serialized string per element, keeping list order; an empty list gives
            // an empty array.
            string[] arreglo = new string[base.Count];
            for (int i = 0; i < base.Count; i++)
                arreglo[i] = JsonConvert.SerializeObject(this[i]);
            return arreglo;
        }
    }
}
