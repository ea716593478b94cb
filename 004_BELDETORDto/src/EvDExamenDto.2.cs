/*
 * Holds one exam record as nine mutable fields behind plain get/set properties, derived from
 * AbstractDto. Values come in through the parameterless constructor (defaults), the full
 * constructor, the copy constructor or the setters. ToString flattens them into a pipe-delimited
 * line, and StartNullDto resets every field to null.
 */
using System;

namespace BELDETOR.Dto
{
    public class EvDExamenDto : AbstractDto {
		/// <summary>
		/// Defaults are empty strings, 0 and new DateTime() (DateTime.MinValue), never null; only
		/// StartNullDto or a setter produces nulls.
		/// </summary>
		private string scveExamen = "";
		private string scveNumeroSala = "";
		private int? iedadMinima = 0;
		private string sunidadEdadMinima = "";
		private int? iedadMaxima = 0;
		private string sunidadEdadMaxima = "";
		private string sdescripcion = "";
		private DateTime? dvigenteDe = new DateTime();
		private DateTime? dvigenteA = new DateTime();
		public EvDExamenDto() { 
		} 
		/// <summary>
		/// Parameters are non-nullable int and DateTime, so this constructor cannot store null; use
		/// the setters or StartNullDto for that.
		/// </summary>
		public EvDExamenDto(string scveExamen, string scveNumeroSala, int iedadMinima, string sunidadEdadMinima, int iedadMaxima, string sunidadEdadMaxima, string sdescripcion, DateTime dvigenteDe, DateTime dvigenteA)
		{ 
			this.scveExamen = scveExamen; 
			this.scveNumeroSala = scveNumeroSala; 
			this.iedadMinima = iedadMinima; 
			this.sunidadEdadMinima = sunidadEdadMinima; 
			this.iedadMaxima = iedadMaxima; 
			this.sunidadEdadMaxima = sunidadEdadMaxima; 
			this.sdescripcion = sdescripcion; 
			this.dvigenteDe = dvigenteDe; 
			this.dvigenteA = dvigenteA; 
		}
		/// <summary>
		/// Copies field by field. Strings are immutable and the nullable members are value types,
		/// so a later setter call on either object leaves the other unchanged. A null dto throws
		/// NullReferenceException.
		/// </summary>
		public EvDExamenDto(EvDExamenDto dto)
		{ 
			this.scveExamen = dto.scveExamen; 
			this.scveNumeroSala = dto.scveNumeroSala; 
			this.iedadMinima = dto.iedadMinima; 
			this.sunidadEdadMinima = dto.sunidadEdadMinima; 
			this.iedadMaxima = dto.iedadMaxima; 
			this.sunidadEdadMaxima = dto.sunidadEdadMaxima; 
			this.sdescripcion = dto.sdescripcion; 
			this.dvigenteDe = dto.dvigenteDe; 
			this.dvigenteA = dto.dvigenteA; 
		} 
		public string sCveExamen
		{ 
			get { return scveExamen; }
			set { scveExamen = value; } 
		} 
		public string sCveNumeroSala
		{ 
			get { return scveNumeroSala; }
			set { scveNumeroSala = value; } 
		} 
		public int? iEdadMinima
		{ 
			get { return iedadMinima; }
			set { iedadMinima = value; } 
		} 
		public string sUnidadEdadMinima
		{ 
			get { return sunidadEdadMinima; }
			set { sunidadEdadMinima = value; } 
		} 
		public int? iEdadMaxima
		{ 
			get { return iedadMaxima; }
			set { iedadMaxima = value; } 
		} 
		public string sUnidadEdadMaxima
		{ 
			get { return sunidadEdadMaxima; }
			set { sunidadEdadMaxima = value; } 
		} 
		public string sDescripcion
		{ 
			get { return sdescripcion; }
			set { sdescripcion = value; } 
		} 
		public DateTime? dVigenteDe
		{ 
			get { return dvigenteDe; }
			set { dvigenteDe = value; } 
		} 
		public DateTime? dVigenteA
		{ 
			get { return dvigenteA; }
			set { dvigenteA = value; } 
		} 
         
        /// <summary>
        /// After the base text, each value is followed by a pipe, and nulls concatenate as empty.
        /// After StartNullDto this yields the base text plus nine pipes. Dates use the current
        /// culture's format.
        /// </summary>
        public override string ToString()
        { 
			string str = ""; 
			str += base.ToString(); 
			str += sCveExamen + "|"; 
			str += sCveNumeroSala + "|"; 
			str += iEdadMinima + "|"; 
			str += sUnidadEdadMinima + "|"; 
			str += iEdadMaxima + "|"; 
			str += sUnidadEdadMaxima + "|"; 
			str += sDescripcion + "|"; 
			str += dVigenteDe + "|"; 
			str += dVigenteA + "|"; 
			return str; 
		} 
        
        public override void StartNullDto()
        { 
			sCveExamen = null; 
			sCveNumeroSala = null; 
			iEdadMinima = null; 
			sUnidadEdadMinima = null; 
			iEdadMaxima = null; 
			sUnidadEdadMaxima = null; 
			sDescripcion = null; 
			dVigenteDe = null; 
			dVigenteA = null; 
		} 
	}
}
