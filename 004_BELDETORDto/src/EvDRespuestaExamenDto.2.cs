/*
 * Records one answer given in an exam: iConsecutivo, exam key, sCURPNino, question key, answer
 * key, evaluation type, an observation and bActivo. Unlike EvDExamenDto and
 * EvDProgramacionNinoExamenDto, its full constructor takes nullable short and bool, and it has no
 * StartNullDto override.
 */
namespace BELDETOR.Dto
{
    public class EvDRespuestaExamenDto : AbstractDto
    { 
  		private short? iconsecutivo = 0;
		private string scveexamen = "";
		private string scurpNino = "";
		private string scvepregunta = "";
		private string scverespuesta = "";
		private short? icvetipoevaluacion = 0;
		private string sobservacion = "";
		/// <summary>
		/// Defaults to false rather than null; null arises only when passed to the constructor or
		/// set through bActivo.
		/// </summary>
		private bool? bactivo = false;
		public EvDRespuestaExamenDto() { 
		} 
		/// <summary>
		/// Nullable parameters are stored as given, so nulls pass straight through here, unlike the
		/// non-nullable constructors of the other DTOs in this namespace.
		/// </summary>
		public EvDRespuestaExamenDto(short? iconsecutivo, string scveexamen, string scurpNino, string scvepregunta, string scverespuesta, short? icvetipoevaluacion, string sobservacion, bool? bactivo) { 
			this.iconsecutivo = iconsecutivo; 
			this.scveexamen = scveexamen; 
			this.scurpNino = scurpNino; 
			this.scvepregunta = scvepregunta; 
			this.scverespuesta = scverespuesta; 
			this.icvetipoevaluacion = icvetipoevaluacion; 
			this.sobservacion = sobservacion; 
			this.bactivo = bactivo; 
		}

		public EvDRespuestaExamenDto(EvDRespuestaExamenDto dto) { 
			this.iconsecutivo = dto.iconsecutivo; 
			this.scveexamen = dto.scveexamen; 
			this.scurpNino = dto.scurpNino; 
			this.scvepregunta = dto.scvepregunta; 
			this.scverespuesta = dto.scverespuesta; 
			this.icvetipoevaluacion = dto.icvetipoevaluacion; 
			this.sobservacion = dto.sobservacion; 
			this.bactivo = dto.bactivo; 
		} 
		public short? iConsecutivo
		{ 
			get { return iconsecutivo; }
			set { iconsecutivo = value; } 
		} 
		public string sCveExamen
		{ 
			get { return scveexamen; }
			set { scveexamen = value; } 
		} 
		public string sCURPNino
		{ 
			get { return scurpNino; }
			set { scurpNino = value; } 
		} 
		public string sCvePregunta
		{ 
			get { return scvepregunta; }
			set { scvepregunta = value; } 
		} 
		public string sCveRespuesta
		{ 
			get { return scverespuesta; }
			set { scverespuesta = value; } 
		} 
		public short? iCveTipoEvaluacion
		{ 
			get { return icvetipoevaluacion; }
			set { icvetipoevaluacion = value; } 
		} 
		public string sObservacion
		{ 
			get { return sobservacion; }
			set { sobservacion = value; } 
		} 
		public bool? bActivo
		{ 
			get { return bactivo; }
			set { bactivo = value; } 
		} 
         
        /// <summary>
        /// bActivo prints as True or False, or nothing when null. With all defaults, the text after
        /// the base part is "0|||||0||False|".
        /// </summary>
        public override string ToString()
        { 
			string str = ""; 
			str += base.ToString(); 
			str += iConsecutivo + "|"; 
			str += sCveExamen + "|"; 
			str += sCURPNino + "|"; 
			str += sCvePregunta + "|"; 
			str += sCveRespuesta + "|"; 
			str += iCveTipoEvaluacion + "|"; 
			str += sObservacion + "|"; 
			str += bActivo + "|"; 
			return str; 
		} 
	}
}
