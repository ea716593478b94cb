/*
 * Holds a unit type: a description, a type key, an initial and a final unit number, and a document
 * type key. Instances are built empty, from the five values or as a copy. ToString writes the
 * values in that same order as pipe-terminated segments after the base class text.
 */
namespace BELDETOR.Dto {
	public class TipoUnidadDto : AbstractDto {

		public TipoUnidadDto() { 
		}
		public TipoUnidadDto(string sdescripcion,
			string scveTipoUnidad,
			int inumeroUnidadInicial,
			int inumeroUnidadFinal,
			string scveTipoDocumento) {
			this.sdescripcion					= sdescripcion;
			this.scveTipoUnidad					= scveTipoUnidad;
			this.inumeroUnidadInicial			= inumeroUnidadInicial;
			this.inumeroUnidadFinal				= inumeroUnidadFinal;
			this.scveTipoDocumento				= scveTipoDocumento;
		}
		public TipoUnidadDto(TipoUnidadDto dto) { 
			this.sdescripcion					= dto.sdescripcion;
			this.scveTipoUnidad					= dto.scveTipoUnidad;
			this.inumeroUnidadInicial			= dto.inumeroUnidadInicial;
			this.inumeroUnidadFinal				= dto.inumeroUnidadFinal;
			this.scveTipoDocumento				= dto.scveTipoDocumento;
		}

		private string sdescripcion				= "";
		private string scveTipoUnidad			= "";
		/// <summary>
		/// The initial and final numbers are stored as given; nothing keeps the initial at or below
		/// the final.
		/// </summary>
		private int	   inumeroUnidadInicial		= 0;
		private int	   inumeroUnidadFinal		= 0;
		private string scveTipoDocumento		= "";

		public string sDescripcion {
			get { return sdescripcion;}
			set {sdescripcion =value;}
		}
		public string sCveTipoUnidad {
			get { return scveTipoUnidad;}
			set {scveTipoUnidad =value;}
		}
		public int iNumeroUnidadInicial {
			get { return inumeroUnidadInicial;}
			set {inumeroUnidadInicial =value;}
		}
		public int iNumeroUnidadFinal {
			get { return inumeroUnidadFinal;}
			set {inumeroUnidadFinal =value;}
		}
		public string sCveTipoDocumento {
			get { return scveTipoDocumento;}
			set {scveTipoDocumento =value;}
		}
		/// <summary>
		/// Example: "x", "G", 1, 50 and "D" give "x|G|1|50|D|" after the base text, in the same
		/// order the constructor takes its values.
		/// </summary>
		public override string ToString () {
			string s = "";

			s += base.ToString();
			s += sDescripcion + "|";
			s += sCveTipoUnidad + "|";
			s += iNumeroUnidadInicial + "|";
			s += iNumeroUnidadFinal + "|";
			s += sCveTipoDocumento + "|";
			return s;
		}	
	}
}
