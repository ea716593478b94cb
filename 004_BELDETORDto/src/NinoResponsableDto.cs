/*
 * Carries one link between a child, keyed by sCURPNino, and an authorized person, together with
 * their relationship, as three strings that default to "". Instances come from the empty,
 * field-by-field or copy constructor. ToString renders them as pipe-terminated segments after the
 * base class text.
 */
namespace BELDETOR.Dto {
	public class NinoResponsableDto : AbstractDto {
		public NinoResponsableDto() { 
		}
		public NinoResponsableDto(string scurpNino, string scvePersonaAutorizada, string sparentesco) {
			this.scurpNino = scurpNino;
			this.scvePersonaAutorizada = scvePersonaAutorizada;
			this.sparentesco = sparentesco;
		}
		/// <summary>
		/// Copies only the three fields of this class; the base constructor receives nothing from
		/// dto.
		/// </summary>
		public NinoResponsableDto(NinoResponsableDto dto) { 
			this.scurpNino = dto.scurpNino;
			this.scvePersonaAutorizada = dto.scvePersonaAutorizada;
			this.sparentesco = dto.sparentesco;
		}
		private string scurpNino				= "";
		private string scvePersonaAutorizada	= "";
		private string sparentesco				= "";

		public string sCURPNino {
			get { return scurpNino;}
			set {scurpNino =value;}
		}
		public string sCvePersonaAutorizada {
			get { return scvePersonaAutorizada;}
			set {scvePersonaAutorizada =value;}
		}
		public string sParentesco {
			get { return sparentesco;}
			set {sparentesco =value;}
		}
		/// <summary>
		/// With all three values empty the result is the base text followed by "|||"; a null string
		/// also yields an empty segment.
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
			s += sCURPNino + "|";
			s += sCvePersonaAutorizada + "|";
			s += sParentesco + "|";		
			
			// Retorno
			return s;
		}
		
	}
}
