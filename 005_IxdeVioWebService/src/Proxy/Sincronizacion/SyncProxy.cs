/*
 * Wraps ArrayList in two list types that give typed add and index access for sync DTOs and copy
 * their contents out as arrays, one as JSON strings and the other as the DTO objects themselves.
 */
using System.Collections;
using System.Data.SqlClient;
using BELDETOR.Dto.BDSIAGSync;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using Newtonsoft.Json;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class BitacoraCambioTipoTutorRows :  ArrayList
    {
        public BitacoraCambioTipoTutorRows()
        {

        }

        public int Agregar(BitacoraCambioTipoTutorDtoSync item)
        {
            return base.Add(item);
        }

        /// <summary>
        /// The getter casts, so an element of another type placed through the base ArrayList
        /// methods throws InvalidCastException when read here.
        /// </summary>
        public BitacoraCambioTipoTutorDtoSync this[int index]
        {
            get { return (BitacoraCambioTipoTutorDtoSync)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Each element becomes its own JSON string, in list order; an empty list gives an empty
        /// array.
        /// </summary>
        public string[] Arreglo()
        {
            string[] array = new string[base.Count];

            for (int i = 0; i < base.Count; i++)
            {
                array[i] = JsonConvert.SerializeObject(this[i]);
            }

            return array;
        }
    }

    public class AseguradoRows : ArrayList
    {
        public AseguradoRows()
        {

        }

        public int Agregar(AseguradoDto item)
        {
            return base.Add(item);
        }

        public AseguradoDto this[int index]
        {
            get { return (AseguradoDto)base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Fills a new array in list order; an empty list gives an empty array.
        /// </summary>
        public AseguradoDto[] Arreglo()
        {
            AseguradoDto[] array = new AseguradoDto[base.Count];

            for (int i = 0; i < base.Count; i++)
            {
                array[i] = this[i];
            }

            return array;
        }
    }
}
