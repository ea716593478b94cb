/*
 * Holds one evaluation type: its key and description, the iProgramarDe/iProgramarA pair, and a
 * validity window from dVigenteDe to dVigenteA. It matches EvDExamenDto in shape: defaulted
 * fields, a non-nullable full constructor, a copy constructor, a pipe-delimited ToString and a
 * StartNullDto override.
 */
using System;

namespace BELDETOR.Dto
{
    public class EvDTipoEvaluacionDto : AbstractDto
    {
		private short? icveTipoEvaluacion = 0;
		private string sdsTipoEvaluacion = "";
		private short? iprogramarDe = 0;
		private short? iprogramarA = 0;
		private DateTime? dvigenteDe = new DateTime();
		private DateTime? dvigenteA = new DateTime();
		public EvDTipoEvaluacionDto() { 
		} 
		/// <summary>
		/// Parameters are non-nullable short and DateTime. An int literal converts implicitly only
		/// as a constant within -32768 to 32767; int variables need a cast.
		/// </summary>
		public EvDTipoEvaluacionDto(short icveTipoEvaluacion, string sdsTipoEvaluacion, short iprogramarDe, short iprogramarA, DateTime dvigenteDe, DateTime dvigenteA) { 
			this.icveTipoEvaluacion = icveTipoEvaluacion; 
			this.sdsTipoEvaluacion = sdsTipoEvaluacion; 
			this.iprogramarDe = iprogramarDe; 
			this.iprogramarA = iprogramarA; 
			this.dvigenteDe = dvigenteDe; 
			this.dvigenteA = dvigenteA; 
		}
		public EvDTipoEvaluacionDto(EvDTipoEvaluacionDto dto) { 
			this.icveTipoEvaluacion = dto.icveTipoEvaluacion; 
			this.sdsTipoEvaluacion = dto.sdsTipoEvaluacion; 
			this.iprogramarDe = dto.iprogramarDe; 
			this.iprogramarA = dto.iprogramarA; 
			this.dvigenteDe = dto.dvigenteDe; 
			this.dvigenteA = dto.dvigenteA; 
		} 
		public short? iCveTipoEvaluacion
		{ 
			get { return icveTipoEvaluacion; }
			set { icveTipoEvaluacion = value; } 
		} 
		public string sDsTipoEvaluacion
		{ 
			get { return sdsTipoEvaluacion; }
			set { sdsTipoEvaluacion = value; } 
		} 
		public short? iProgramarDe
		{ 
			get { return iprogramarDe; }
			set { iprogramarDe = value; } 
		} 
		public short? iProgramarA
		{ 
			get { return iprogramarA; }
			set { iprogramarA = value; } 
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
        /// Six values follow the base text, each with a trailing pipe. With the defaults, both
        /// dates render as DateTime.MinValue in the current culture's format rather than as empty.
        /// </summary>
        public override string ToString()
        { 
			string str = ""; 
			str += base.ToString(); 
			str += iCveTipoEvaluacion + "|"; 
			str += sDsTipoEvaluacion + "|"; 
			str += iProgramarDe + "|"; 
			str += iProgramarA + "|"; 
			str += dVigenteDe + "|"; 
			str += dVigenteA + "|"; 
			return str; 
		} 
        
        /// <summary>
        /// Sets every property to null, so ToString afterwards gives the base text followed by six
        /// pipes.
        /// </summary>
        public override void StartNullDto()
        { 
			iCveTipoEvaluacion = null; 
			sDsTipoEvaluacion = null; 
			sDsTipoEvaluacion = null; 
			iProgramarDe = null; 
			iProgramarA = null; 
			dVigenteDe = null; 
			dVigenteA = null; 
		} 
	}
}
