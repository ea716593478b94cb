/*
 * Holds six header strings for a population-control report, each starting as an empty string. It
 * has an empty constructor, a copy constructor that reads the source's fields directly, and a
 * ToString that appends the six values after the base text, each followed by a pipe.
 */
namespace BELDETOR.Dto.ControlPoblacion
{
	public class DatosReporteDto: AbstractDto
	{
		#region Atributos
		private string sunidad = "";
		private string sdelegacion = "";
		private string scvetipounidad = "";
		private string sdirectora = "";
		private string sguarderia = "";
		private string scvetipodocumento = "";
		#endregion

		#region Constructores
		public DatosReporteDto()
		{ 
	
		}


		/// <summary>
		/// A null dto throws NullReferenceException on the first read, before any field is set.
		/// </summary>
		public DatosReporteDto( DatosReporteDto dto)
		{						
			this.sunidad = dto.sunidad;
			this.sdelegacion = dto.sdelegacion;
			this.scvetipounidad = dto.scvetipounidad;
			this.sdirectora = dto.sdirectora;
			this.sguarderia = dto.sguarderia;
			this.scvetipodocumento = dto.scvetipodocumento;
		}

		#endregion

		#region Accesadores
		public string sUnidad
		{
			set{ sunidad = value; }  
			get{ return sunidad;}
		}
		public string sDelegacion
		{
			set{ sdelegacion = value; }  
			get{ return sdelegacion;}
		}
		public string sCveTipoUnidad
		{
			set{ scvetipounidad = value; }  
			get{ return scvetipounidad;}
		}
		public string sDirectora
		{
			set{ sdirectora = value; }  
			get{ return sdirectora;}
		}
		public string sGuarderia
		{
			set{ sguarderia = value; }  
			get{ return sguarderia;}
		}
		public string sCveTipoDocumento
		{
			set{ scvetipodocumento = value; }  
			get{ return scvetipodocumento;}
		}
		#endregion
		/// <summary>
		/// A fresh instance gives the base text followed by six pipes, since every value is still
		/// an empty string.
		/// </summary>
		public override string ToString()
		{
			string salida = "";
			salida += base.ToString();
			salida = salida + this.sUnidad + "|";
			salida = salida + this.sDelegacion + "|";
			salida = salida + this.sCveTipoUnidad + "|";
			salida = salida + this.sDirectora + "|";
			salida = salida + this.sGuarderia + "|";
			salida = salida + this.sCveTipoDocumento + "|";
			return salida;
		}
	}
}
