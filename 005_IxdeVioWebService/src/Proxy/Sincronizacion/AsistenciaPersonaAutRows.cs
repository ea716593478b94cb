/*
 * Holds AsistenciaPersonaAutDto rows in an ArrayList and returns them as a typed array whose order
 * matches the order they were added.
 */
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class AsistenciaPersonaAutRows : ArrayList
    {
        public AsistenciaPersonaAutRows()
        {
        }

        public int Agregar(AsistenciaPersonaAutDto item)
        {
            // Returns the new item's zero-based index, as ArrayList.Add does.
            return (base.Add(item));
        }

        public AsistenciaPersonaAutDto this[int index]
        {
            // Throws InvalidCastException if a different type was stored through the untyped base
            // Add.
            get { return (AsistenciaPersonaAutDto)base[index]; }
            set { base[index] = value; }
        }

        public AsistenciaPersonaAutDto[] Arreglo()
        {
            AsistenciaPersonaAutDto[] lista = new AsistenciaPersonaAutDto[this.Count];

            for (int i = 0; i < this.Count; i++)
            {
                lista[i] = this[i];
            }


            return lista;
        }
    }
}
