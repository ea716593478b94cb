/*
 * Typed wrapper over ArrayList for AsistenciaPersonalDto items: Agregar appends an item, the
 * indexer casts on read, and Arreglo copies the contents into a typed array.
 */
using IxdeVio.Web.Service.wsRecepcionEstadistico;
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico {

    public class AsistenciaPersonalRows : ArrayList {

        #region CONSTRUCTORES

        public AsistenciaPersonalRows() : base() {}

        #endregion CONSTRUCTORES

        #region PROPIEDADES

        /// <summary>
        /// Returns the zero-based index where the item landed, as ArrayList.Add does.
        /// </summary>
        public int Agregar(AsistenciaPersonalDto item) {
            return Add(item);
        }

        /// <summary>
        /// 'new' hides the object indexer. The inherited Add still accepts any object, so reading
        /// back an element of another type throws InvalidCastException here.
        /// </summary>
        public new AsistenciaPersonalDto this[int index] {
            get { return (AsistenciaPersonalDto)base[index]; }

            set { base[index] = value; }
        }

        #endregion PROPIEDADES

        #region METODOS

        /// <summary>
        /// Copies the items in index order through the typed indexer. An empty list yields a
        /// zero-length array, never null.
        /// </summary>
        public AsistenciaPersonalDto[] Arreglo() {
            AsistenciaPersonalDto[] buffer = new AsistenciaPersonalDto[base.Count];
            for (int i = 0; i < base.Count; i++) {
                buffer[i] = this[i];
            }
            return buffer;
        }

        #endregion METODOS
    }
}
