/*
 * A typed ArrayList of ReporteEstadisticoDto items, with Agregar to add, a typed indexer, and
 * Arreglo for a typed array.
 */
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico
{
	public class ReporteEstadisticoRows : ArrayList
	{
		public ReporteEstadisticoRows(){}
		
		public int Agregar(IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto item)
		{
			return base.Add(item);
		}

		public new IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto this[int index]
		{
			get
			{
				return (IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto)base[index];
			}
			set
			{
				base[index] = value;
			}
		}

		/// <summary>
		/// Only calls the base and returns object[]; use Arreglo to get a ReporteEstadisticoDto[].
		/// </summary>
		public override object[] ToArray()
		{
			return base.ToArray();
		}

		public IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto[] Arreglo()
		{
			IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto[] obj = new IxdeVio.Web.Service.wsRecepcionEstadistico.ReporteEstadisticoDto[this.Count];
			for(int i = 0; i < this.Count; i++)
			{
				obj[i] = this[i];
			}
			return obj;
		}
	}
}
