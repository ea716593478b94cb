/*
 * Extends the academic-data DTO with an action code, a period and a document description. The copy
 * constructor lets PersonalDatosAcademicosDto copy its own fields first. StartNullDto clears the
 * two new strings, then runs the base version.
 */
namespace BELDETOR.Dto.Personal {
	public class PersonalDatosAcademicosExtendedDto : PersonalDatosAcademicosDto {

		public PersonalDatosAcademicosExtendedDto() { 
		}
		/// <summary>
		/// iAccionRegistro, sPeriodo and sDescDocumento are copied after the base fields.
		/// </summary>
		public PersonalDatosAcademicosExtendedDto(PersonalDatosAcademicosExtendedDto dto) : base(dto) {
			iaccionRegistro = dto.iaccionRegistro;
			speriodo = dto.speriodo;
			sdescDocumento = dto.sdescDocumento;
		}

		private short iaccionRegistro				= 0;
		private string speriodo 					= "";
		private string sdescDocumento 				= "";

		public short iAccionRegistro {
			get { return iaccionRegistro;}
			set {iaccionRegistro =value;}
		}

		public string sPeriodo {
			get { return speriodo;}
			set { speriodo = value;}
		}
		public string sDescDocumento {
			get { return sdescDocumento;}
			set {sdescDocumento = value;}
		}
		
		/// <summary>
		/// Returns only the base text; iAccionRegistro, sPeriodo and sDescDocumento are not
		/// appended.
		/// </summary>
		public override string ToString () {
			string s = "";

			s += base.ToString();
			return s;
		}
		/// <summary>
		/// iAccionRegistro is left as is because a short cannot hold null; the base call runs last,
		/// after this class's strings are cleared.
		/// </summary>
		public override void StartNullDto() {
			this.sPeriodo = null;																				   
			
			this.sDescDocumento = null;
			base.StartNullDto();
		}
	}

}
