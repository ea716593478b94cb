/*
 * Describes one answer option: key, description, decimal value and color text. It uses the same
 * constructor, copy and pipe-delimited ToString pattern as the other DTOs here, but defines no
 * StartNullDto override.
 */
namespace BELDETOR.Dto
{
    public class EvDRespuestaDto : AbstractDto
    {
  		private string scverespuesta = "";
		private string sdsrespuesta = "";
		/// <summary>
		/// Non-nullable, so it always holds a value; the default 0.0M keeps one decimal place and
		/// prints as 0.0, using the culture's decimal separator.
		/// </summary>
		private decimal nvalorrespuesta = 0.0M;
		private string scolorrespuesta = "";
		public EvDRespuestaDto() { 
		} 
		public EvDRespuestaDto(string scveRespuesta, string sdsRespuesta, decimal nvalorRespuesta, string scolorRespuesta) { 
			this.scverespuesta = scveRespuesta; 
			this.sdsrespuesta = sdsRespuesta; 
			this.nvalorrespuesta = nvalorRespuesta; 
			this.scolorrespuesta = scolorRespuesta; 
		}

		public EvDRespuestaDto(EvDRespuestaDto dto) { 
			this.scverespuesta = dto.scverespuesta; 
			this.sdsrespuesta = dto.sdsrespuesta; 
			this.nvalorrespuesta = dto.nvalorrespuesta; 
			this.scolorrespuesta = dto.scolorrespuesta; 
		} 
		public string sCveRespuesta
		{ 
			get { return scverespuesta; }
			set { scverespuesta = value; } 
		} 
		public string sDsRespuesta
		{ 
			get { return sdsrespuesta; }
			set { sdsrespuesta = value; } 
		} 
		public decimal nValorRespuesta
		{ 
			get { return nvalorrespuesta; }
			set { nvalorrespuesta = value; } 
		} 
		public string sColorRespuesta
		{ 
			get { return scolorrespuesta; }
			set { scolorrespuesta = value; } 
		} 
         
        /// <summary>
        /// Four values follow the base text, each with a trailing pipe; null strings become empty.
        /// </summary>
        public override string ToString()
        { 
			string str = ""; 
			str += base.ToString(); 
			str += sCveRespuesta + "|"; 
			str += sDsRespuesta + "|"; 
			str += nValorRespuesta + "|"; 
			str += sColorRespuesta + "|"; 
			return str; 
		} 
	}
}
