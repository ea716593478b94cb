/*
 * Gathers EvDRespuestaExamenDto rows in an ArrayList and returns them from Arreglo as an
 * EvDRespuestaExamenDto array in the order added.
 */
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class EvDRespuestaExamenRows : ArrayList
    {
        public EvDRespuestaExamenRows()
        {
        }

        public int Agregar(EvDRespuestaExamenDto item)
        {
            // The returned value is the position of the new row, usable with the indexer.
            return (base.Add(item));
        }

        public EvDRespuestaExamenDto this[int index]
        {
            get { return (EvDRespuestaExamenDto)base[index]; }
            set { base[index] = value; }
        }

        public EvDRespuestaExamenDto[] Arreglo()
        {
            EvDRespuestaExamenDto[] lista = new EvDRespuestaExamenDto[this.Count];

            for (int i = 0; i < this.Count; i++)
            {
                lista[i] = this[i];
            }


            return lista;
        }
    }
}
