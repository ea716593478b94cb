/*
 * Carries one scheduling record tying an exam key to sCURPNino: a scheduled window, an application
 * date, an evaluation type, a status, bAplicado held as a short, and two observation texts. It
 * follows the same pattern as EvDExamenDto. Fields start with defaults, and a full constructor and
 * a copy constructor set them. Get/set properties expose them, ToString flattens them into a
 * pipe-delimited line, and a StartNullDto override nulls all eleven.
 */
using System;

namespace BELDETOR.Dto
{
    public class EvDProgramacionNinoExamenDto: AbstractDto
    {
		/// <summary>
		/// Defaults: numeric fields 0, strings empty, dates new DateTime() (DateTime.MinValue);
		/// none starts null.
		/// </summary>
		private short? iconsecutivo = 0;
		private string scveExamen = "";
		private string scurpNino = "";
		private DateTime? dprogarmadoDel = new DateTime();
		private DateTime? dprogramadoAl = new DateTime();
		private DateTime? dfechaAplicacion = new DateTime();
		private short? icveTipoEvaluacion = 0;
		private string scveEstatus = "";
		private short? baplicado = 0;
		private string sobservacion = "";
		private string sobservacioneliminada = "";
		public EvDProgramacionNinoExamenDto() { 
		} 
		/// <summary>
		/// All numeric and date parameters are non-nullable, so an int variable must be cast to
		/// short, and a null date or number cannot be passed here.
		/// </summary>
		public EvDProgramacionNinoExamenDto(short iconsecutivo, string scveExamen, string scurpNino, DateTime dprogarmadoDel, DateTime dprogramadoAl, DateTime dfechaAplicacion, short icveTipoEvaluacion, string scveEstatus, short baplicado, string sobservacion, string sobservacioneliminada)
		{ 
			this.iconsecutivo = iconsecutivo; 
			this.scveExamen = scveExamen; 
			this.scurpNino = scurpNino; 
			this.dprogarmadoDel = dprogarmadoDel; 
			this.dprogramadoAl = dprogramadoAl; 
			this.dfechaAplicacion = dfechaAplicacion; 
			this.icveTipoEvaluacion = icveTipoEvaluacion; 
			this.scveEstatus = scveEstatus; 
			this.baplicado = baplicado; 
			this.sobservacion = sobservacion; 
			this.sobservacioneliminada = sobservacioneliminada; 
		}
		/// <summary>
		/// Copies all eleven fields straight from the other instance's private fields, bypassing
		/// the properties; a null dto throws NullReferenceException.
		/// </summary>
		public EvDProgramacionNinoExamenDto(EvDProgramacionNinoExamenDto dto)
		{ 
			this.iconsecutivo = dto.iconsecutivo; 
			this.scveExamen = dto.scveExamen; 
			this.scurpNino = dto.scurpNino; 
			this.dprogarmadoDel = dto.dprogarmadoDel; 
			this.dprogramadoAl = dto.dprogramadoAl; 
			this.dfechaAplicacion = dto.dfechaAplicacion; 
			this.icveTipoEvaluacion = dto.icveTipoEvaluacion; 
			this.scveEstatus = dto.scveEstatus; 
			this.baplicado = dto.baplicado; 
			this.sobservacion = dto.sobservacion; 
			this.sobservacioneliminada = dto.sobservacioneliminada; 
		} 
		public short? iConsecutivo
		{ 
			get { return iconsecutivo; }
			set { iconsecutivo = value; } 
		} 
		public string sCveExamen
		{ 
			get { return scveExamen; }
			set { scveExamen = value; } 
		} 
		public string sCURPNino
		{ 
			get { return scurpNino; }
			set { scurpNino = value; } 
		} 
		public DateTime? dProgarmadoDel
		{ 
			get { return dprogarmadoDel; }
			set { dprogarmadoDel = value; } 
		} 
		public DateTime? dProgramadoAl
		{ 
			get { return dprogramadoAl; }
			set { dprogramadoAl = value; } 
		} 
		public DateTime? dFechaAplicacion
		{ 
			get { return dfechaAplicacion; }
			set { dfechaAplicacion = value; } 
		} 
		public short? iCveTipoEvaluacion
		{ 
			get { return icveTipoEvaluacion; }
			set { icveTipoEvaluacion = value; } 
		} 
		public string sCveEstatus
		{ 
			get { return scveEstatus; }
			set { scveEstatus = value; } 
		} 
		public short? bAplicado
		{ 
			get { return baplicado; }
			set { baplicado = value; } 
		} 
		public string sObservacion
		{ 
			get { return sobservacion; }
			set { sobservacion = value; } 
		} 
		public string sObservacionEliminada
		{ 
			get { return sobservacioneliminada; }
			set { sobservacioneliminada = value; } 
		}         
        /// <summary>
        /// Values follow the constructor's parameter order, each followed by a pipe. For example,
        /// iConsecutivo 3 with an empty sCveExamen starts with "3||" after the base text. Nulls
        /// render as empty, and bAplicado prints as a number, not True/False.
        /// </summary>
        public override string ToString()
        { 
			string str = ""; 
			str += base.ToString(); 
			str += iConsecutivo + "|"; 
			str += sCveExamen + "|"; 
			str += sCURPNino + "|"; 
			str += dProgarmadoDel + "|"; 
			str += dProgramadoAl + "|"; 
			str += dFechaAplicacion + "|"; 
			str += iCveTipoEvaluacion + "|"; 
			str += sCveEstatus + "|"; 
			str += bAplicado + "|"; 
			str += sObservacion + "|"; 
			str += sObservacionEliminada + "|"; 
			return str; 
		} 
        
        /// <summary>
        /// Leaves all eleven properties null, a state none of the constructors can produce;
        /// ToString then emits only the base text and eleven pipes.
        /// </summary>
        public override void StartNullDto()
        { 
			iConsecutivo = null; 
			sCveExamen = null; 
			sCURPNino = null; 
			dProgarmadoDel = null; 
			dProgramadoAl = null; 
			dFechaAplicacion = null; 
			iCveTipoEvaluacion = null; 
			sCveEstatus = null; 
			bAplicado = null; 
			sObservacion = null; 
			sObservacionEliminada = null; 
		} 
	}
}
