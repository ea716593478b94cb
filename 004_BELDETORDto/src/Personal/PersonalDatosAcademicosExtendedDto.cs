namespace BELDETOR.Dto.Personal {
	public class PersonalDatosAcademicosExtendedDto : PersonalDatosAcademicosDto {

		public PersonalDatosAcademicosExtendedDto() { 
		}
		/// <summary>
		/// Nothing of this class is copied. iAccionRegistro stays 0 and sPeriodo and sDescDocumento
		/// stay "" in the copy.
		/// </summary>
		public PersonalDatosAcademicosExtendedDto(PersonalDatosAcademicosExtendedDto dto) : base(dto) { }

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
		/// Only the base text is printed. The three fields of this class never appear.
		/// </summary>
		public override string ToString () {
			string s = "";

			s += base.ToString();
			return s;
		}
		/// <summary>
		/// Clears this class's strings before the base ones. iAccionRegistro is a short, so it
		/// cannot be null and keeps its value.
		/// </summary>
		public override void StartNullDto() {
			this.sPeriodo = null;																				   
			
			this.sDescDocumento = null;
			base.StartNullDto();
		}
	}

}
