/*
 * Describes a room by a consecutive number, a room key, an age range and a description. Each end
 * of the age range is a number with its own unit string. The empty constructor leaves numbers at 0
 * and strings at "", the second sets all seven values and the third copies another instance.
 * ToString lists them in constructor order as pipe-terminated segments after the base class text.
 */
namespace BELDETOR.Dto {
	public class SalaNutricionDto : AbstractDto {
		public SalaNutricionDto() { 
		}
		public SalaNutricionDto(
			int iconsecutivo,
			string scveNumeroSala,
			int iedadMinima,
			string sunidadEdadMinima,
			int iedadMaxima,
			string sunidadEdadMaxima,
			string sdescripcion) {
			this.iconsecutivo = iconsecutivo;
			this.scveNumeroSala = scveNumeroSala;
			// Each age is stored as a number plus a separate unit, so comparing iEdadMinima with
			// iEdadMaxima only makes sense when both units match; neither the order nor the units
			// are checked here.
			this.iedadMinima = iedadMinima;
			this.sunidadEdadMinima = sunidadEdadMinima;
			this.iedadMaxima = iedadMaxima;
			this.sunidadEdadMaxima = sunidadEdadMaxima;
			this.sdescripcion = sdescripcion;
		}
		public SalaNutricionDto(SalaNutricionDto dto) { 
			this.iconsecutivo = dto.iconsecutivo;
			this.scveNumeroSala = dto.scveNumeroSala;
			this.iedadMinima = dto.iedadMinima;
			this.sunidadEdadMinima = dto.sunidadEdadMinima;
			this.iedadMaxima = dto.iedadMaxima;
			this.sunidadEdadMaxima = dto.sunidadEdadMaxima;
			this.sdescripcion = dto.sdescripcion;
		}
		/// <summary>
		/// Numeric fields default to 0, so an empty-built room reports a 0 to 0 age range.
		/// </summary>
		private int	   iconsecutivo         = 0;
		private string scveNumeroSala       = "";
		private int    iedadMinima          = 0;
		private string sunidadEdadMinima    = "";
		private int    iedadMaxima          = 0;
		private string sunidadEdadMaxima    = "";
		private string sdescripcion         = "";

		public int iConsecutivo {
			get { return iconsecutivo;}
			set {iconsecutivo =value;}
		}
		public string sCveNumeroSala {
			get { return scveNumeroSala;}
			set {scveNumeroSala =value;}
		}
		public int iEdadMinima {
			get { return iedadMinima;}
			set {iedadMinima =value;}
		}
		public string sUnidadEdadMinima {
			get { return sunidadEdadMinima;}
			set {sunidadEdadMinima =value;}
		}
		public int iEdadMaxima {
			get { return iedadMaxima;}
			set {iedadMaxima =value;}
		}
		public string sUnidadEdadMaxima {
			get { return sunidadEdadMaxima;}
			set {sunidadEdadMaxima =value;}
		}
		public string sDescripcion {
			get { return sdescripcion;}
			set {sdescripcion =value;}
		}	
		/// <summary>
		/// Example: consecutive 3, key "A1", ages 2 "M" to 12 "M" and description "desc" append
		/// "3|A1|2|M|12|M|desc|" after the base text.
		/// </summary>
		public override string ToString () {
			string s = "";
		
			// **********************************
			//  datos de INicio
			// **********************************
			s += base.ToString();
			
			// **********************************
			//  datos de identificacion - nombres
			// **********************************
			s += iConsecutivo + "|";
			s += sCveNumeroSala + "|";
			s += iEdadMinima + "|";
			s += sUnidadEdadMinima + "|";
			s += iEdadMaxima + "|";
			s += sUnidadEdadMaxima + "|";
			s += sDescripcion + "|";		
			
			// Retorno
			return s;
		}
		
		
	}
}
