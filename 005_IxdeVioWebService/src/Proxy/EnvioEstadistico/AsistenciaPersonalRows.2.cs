/*
 * A typed wrapper over ArrayList that holds AsistenciaPersonalDto items, casts them on read and
 * copies them into a plain array for callers that need one.
 */
using System.Collections;
using IxdeVio.Web.Service.wsRecepcionEstadistico;

namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico
{
    public class AsistenciaPersonalRows : ArrayList
    {
        public AsistenciaPersonalRows()
        {
        }
        /// <summary>
        /// Agregar items al ArrayList Especial para los dtos de asistencia de personal
        /// </summary>
        public int Agregar(AsistenciaPersonalDto item)
        {
            return base.Add(item);
        }
        /// <summary>
        /// Hides the ArrayList indexer so that reads come back as AsistenciaPersonalDto. An item of
        /// another type added through the base Add would throw InvalidCastException when read here.
        /// </summary>
        public new AsistenciaPersonalDto this[int index]
        {
            get
            {
                return ((AsistenciaPersonalDto)(base[index]));
            }
            set
            {
                base[index] = value;
            }
        }
        /// <summary>
        /// Copies item by item through the typed indexer. An empty list gives a zero-length array,
        /// not null.
        /// </summary>
        public AsistenciaPersonalDto[] Arreglo()
        {
            AsistenciaPersonalDto[] arregloAsistenciaPersonalDto = new AsistenciaPersonalDto[base.Count];
            for (int i = 0; i < base.Count; i++)
            {
                arregloAsistenciaPersonalDto[i] = this[i];
            }
            return arregloAsistenciaPersonalDto;
        }
    }
}
