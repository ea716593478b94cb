/*
 * A typed ArrayList of ListaAsistenciaDto items. One Agregar takes a ready DTO and the other
 * builds one from its parts. The typed indexer reads items back, and Arreglo copies them into a
 * typed array.
 */
using System;
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico
{
	public class ListaAsistenciaRows : ArrayList
	{
		public ListaAsistenciaRows(){}
		
		public int Agregar(IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto item)
		{
			return base.Add(item);
		}

		/// <summary>
		/// Copies each argument onto the new DTO's property of the same name and adds it, returning
		/// its index as ArrayList.Add does. The nullable FechaCambioTipoTutor and FechaContinuidad
		/// pass through as they are, so null stays null.
		/// </summary>
		public int Agregar(
			string CveNumeroSala,
			string CveTurno,
			string TipoAsistencia,
			string CURPNino,
			DateTime FechaInscripcion,
			DateTime Fecha,
			bool EsAseguradoDRARONO,
			string SalaAnterior,
			string HoraEntrada,
			Int16 CveTipoPersonaEntrada,
			Int16 EsManualEntrada,
			string CvePersonaAutorizadaEntrada,
			string HoraSalida,
			Int16 CveTipoPersonaSalida,
			Int16 EsManualSalida,
			string CvePersonaAutorizadaSalida,
			Int16 TipoTutorInicio,
			Int16 TipoTutorFinal,
			DateTime? FechaCambioTipoTutor,
			bool ContinuidadInicio,
			bool ContinuidadFinal,
			DateTime? FechaContinuidad)
		{
			IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto Dto = new IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto();
			Dto.CveNumeroSala = CveNumeroSala;
			Dto.CveTurno = CveTurno;
			Dto.TipoAsistencia = TipoAsistencia;
			Dto.CURPNino = CURPNino;
			Dto.FechaInscripcion = FechaInscripcion;
			Dto.Fecha = Fecha;
			Dto.EsAseguradoDRARONO = EsAseguradoDRARONO;
			Dto.SalaAnterior = SalaAnterior;
			Dto.HoraEntrada = HoraEntrada;
			Dto.CveTipoPersonaEntrada = CveTipoPersonaEntrada;
			Dto.EsManualEntrada = EsManualEntrada;
			Dto.CvePersonaAutorizadaEntrada = CvePersonaAutorizadaEntrada;
			Dto.HoraSalida = HoraSalida;
			Dto.CveTipoPersonaSalida = CveTipoPersonaSalida;
			Dto.EsManualSalida = EsManualSalida;
			Dto.CvePersonaAutorizadaSalida = CvePersonaAutorizadaSalida;
			Dto.TipoTutorInicio = TipoTutorInicio;
			Dto.TipoTutorFinal = TipoTutorFinal;
			Dto.FechaCambioTipoTutor = FechaCambioTipoTutor;
			Dto.ContinuidadInicio = ContinuidadInicio;
			Dto.ContinuidadFinal = ContinuidadFinal;
			Dto.FechaContinuidad = FechaContinuidad;
			return base.Add(Dto);
		}

		/// <summary>
		/// Hides ArrayList's indexer with a typed one; code holding this list as an ArrayList still
		/// gets the untyped indexer, and the getter throws InvalidCastException for an item of
		/// another type.
		/// </summary>
		public new IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto this[int index]
		{
			get
			{
				return (IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto)base[index];
			}
			set
			{
				base[index] = value;
			}
		}

		/// <summary>
		/// Copies the items in index order into an array of exactly Count elements, so an empty
		/// list gives an empty array.
		/// </summary>
		public IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto[] Arreglo()
		{
			IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto[] obj = new IxdeVio.Web.Service.wsRecepcionEstadistico.ListaAsistenciaDto[this.Count];
			for(int i = 0; i < this.Count; i++)
			{
				obj[i] = this[i];
			}
			return obj;
		}
	}
}
