/*
 * Typed ArrayList of AsistenciaDto rows: Agregar appends, the indexer casts back, and Arreglo
 * copies the rows into an AsistenciaDto array.
 */
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class AsistenciaRows : ArrayList
    {
        public AsistenciaRows()
        {
        }

        public int Agregar(AsistenciaDto item)
        {
            return (base.Add(item));
        }

        public AsistenciaDto this[int index]
        {
            get { return (AsistenciaDto)base[index]; }
            set { base[index] = value; }
        }

        public AsistenciaDto[] Arreglo()
        {
            // Array length equals Count at the time of the call, and element i is this[i].
            AsistenciaDto[] lista = new AsistenciaDto[this.Count];

            for (int i = 0; i < this.Count; i++)
            {
                lista[i] = this[i];
            }


            return lista;
        }
    }
}
