/*
 * Typed ArrayList for EvDProgramacionNinoExamenDto rows: Agregar appends and returns the index,
 * the indexer casts back, and Arreglo builds an array in the same order.
 */
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class EvDProgramacionNinoExamenRows : ArrayList
    {
        public EvDProgramacionNinoExamenRows()
        {
        }

        public int Agregar(EvDProgramacionNinoExamenDto item)
        {
            return (base.Add(item));
        }

        public EvDProgramacionNinoExamenDto this[int index]
        {
            // A non-matching object added through the untyped ArrayList Add makes this cast throw
            // InvalidCastException.
            get { return (EvDProgramacionNinoExamenDto)base[index]; }
            set { base[index] = value; }
        }

        public EvDProgramacionNinoExamenDto[] Arreglo()
        {
            EvDProgramacionNinoExamenDto[] lista = new EvDProgramacionNinoExamenDto[this.Count];

            for (int i = 0; i < this.Count; i++)
            {
                lista[i] = this[i];
            }


            return lista;
        }
    }
}
