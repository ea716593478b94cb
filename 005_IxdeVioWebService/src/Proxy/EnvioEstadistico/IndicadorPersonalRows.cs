/*
 * A typed ArrayList of IndicadorPersonalDto items; Agregar adds them and returns their index, and
 * Arreglo copies them into a typed array.
 */
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico
{
	public class IndicadorPersonalRows : ArrayList
	{
		public IndicadorPersonalRows(){}
		
		public int Agregar(IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto item)
		{
			return base.Add(item);
		}

		public new IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto this[int index]
		{
			get
			{
				return (IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto)base[index];
			}
			set
			{
				base[index] = value;
			}
		}

		/// <summary>
		/// Copies in index order, and an empty list gives an empty array; an item of another type
		/// added through ArrayList methods makes the cast throw InvalidCastException.
		/// </summary>
		public IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto[] Arreglo()
		{
			IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto[] obj = new IxdeVio.Web.Service.wsRecepcionEstadistico.IndicadorPersonalDto[this.Count];
			for(int i = 0; i < this.Count; i++)
			{
				obj[i] = this[i];
			}
			return obj;
		}
	}
}
