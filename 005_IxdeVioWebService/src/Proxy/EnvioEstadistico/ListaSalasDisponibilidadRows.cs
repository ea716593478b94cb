/*
 * A typed ArrayList of ListaSalaDisponibilidadDto items from the inscription service types, with
 * Agregar overloads, a typed indexer and Arreglo for a typed array.
 */
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico
{
	public class ListaSalasDisponibilidadRows : ArrayList
	{
		public ListaSalasDisponibilidadRows(){}
		
		public int Agregar(IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto item)
		{
			return base.Add(item);
		}

		/// <summary>
		/// Builds a DTO from the room number, capacity, occupied and available counts and MesInfo,
		/// then adds it; the counts are stored as given and not checked against each other.
		/// </summary>
		public int Agregar(
			string CveNumeroSala,
			int Capacidad,
			int Ocupados,
			int Disponibles,
			string MesInfo)
		{
			IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto Dto = new IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto();
			Dto.CveNumeroSala = CveNumeroSala;
			Dto.Capacidad = Capacidad;
			Dto.Ocupados = Ocupados;
			Dto.Disponibles = Disponibles;
			Dto.MesInfo = MesInfo;
			return base.Add(Dto);
		}

		public new IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto this[int index]
		{
			get
			{
				return (IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto)base[index];
			}
			set
			{
				base[index] = value;
			}
		}

		/// <summary>
		/// Copies in index order, and an empty list gives an empty array; the typed indexer throws
		/// on an item of another type.
		/// </summary>
		public IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto[] Arreglo()
		{
			IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto[] obj = new IxdeVio.Web.Service.wsInscripcion.ListaSalaDisponibilidadDto[this.Count];
			for(int i = 0; i < this.Count; i++)
			{
				obj[i] = this[i];
			}
			return obj;
		}
	}
}
