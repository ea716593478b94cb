/*
 * Defines two extended transfer objects that add report and display columns to UnidadMedicaDto and
 * NinoDto. Each keeps its extra values in private fields behind pass-through properties. Each copy
 * constructor lets the base class copy its own part first, then copies the added fields one by
 * one. ToString appends the added values as pipe-terminated text after the base output.
 * NinoExtendedDto also overrides StartNullDto to set its added values to null before handing
 * control to the base version, so every column it adds can hold a missing value.
 */
using System;

namespace BELDETOR.Dto.Expediente
{							
    #region UnidadMedicaExtendedDto
	public class UnidadMedicaExtendedDto : UnidadMedicaDto
	{
		/// <summary>
		/// Strings start empty and the status code starts at 0, so an instance made with the
		/// parameterless constructor prints empty columns rather than null values.
		/// </summary>
		private String scURPNino			= "";
		private String sapellidoPaterno		= "";
		private String sapellidoMaterno		= "";
		private String snombreNino			= "";
		private String snSS					= "";
		private String snombreDirectora		= "";
		private String snombreGuarderia		= "";
		private String scveNumeroUnidad		= "";
		private short  sicveEstatus			= 0;
		/// <summary>
		/// The date is read from the clock when the object is built, so a default instance carries
		/// its own creation time until dFecha is assigned.
		/// </summary>
		private DateTime dfecha				= DateTime.Now;
				
		
		public UnidadMedicaExtendedDto(){}
		
        /// <summary>
        /// The base constructor runs first and copies the UnidadMedicaDto part. This body then
        /// copies the ten added fields; the director name goes through its property, which has the
        /// same effect as writing the field.
        /// </summary>
        public UnidadMedicaExtendedDto(UnidadMedicaExtendedDto dto) : base(dto)
        {
			scURPNino					= dto.scURPNino;
			sapellidoPaterno			= dto.sapellidoPaterno;
			sapellidoMaterno			= dto.sapellidoMaterno;
			snombreNino					= dto.snombreNino;
			snSS						= dto.snSS;
			this.sNombreDirectora		= dto.sNombreDirectora;
			snombreGuarderia			= dto.snombreGuarderia;
			scveNumeroUnidad			= dto.scveNumeroUnidad;
			sicveEstatus                = dto.sicveEstatus;
			dfecha						= dto.dfecha;
		}
		
        public String sCURPNino 
		{ 
			get { return scURPNino; } 
			set { scURPNino = value; } 
		} 

		public String sApellidoPaterno 
		{ 
			get { return sapellidoPaterno; } 
			set { sapellidoPaterno = value; } 
		} 

		public String sApellidoMaterno 
		{ 
			get { return sapellidoMaterno; } 
			set { sapellidoMaterno = value; } 
		} 

		public String sNombreNino 
		{ 
			get { return snombreNino; } 
			set { snombreNino = value; } 
		} 

		public String sNSS 
		{ 
			get { return snSS; } 
			set { snSS = value; } 
		} 

		public String sNombreDirectora 
		{ 
			get { return snombreDirectora; } 
			set { snombreDirectora = value; } 
		} 

		public String sCveNumeroUnidad 
		{ 
			get { return scveNumeroUnidad; } 
			set { scveNumeroUnidad = value; } 
		} 

		public short siCveEstatus 
		{ 
			get { return sicveEstatus; } 
			set { sicveEstatus = value; } 
		}

        public DateTime dFecha
        {
            get { return dfecha;  }
            set { dfecha = value;  }
        }

        public String sNombreGuarderia
        {
            get { return snombreGuarderia; }
            set { snombreGuarderia = value; }
        }
		
		/// <summary>
		/// Output is the base text followed by the ten added values in a fixed order, each ending
		/// in a pipe, and any reader that splits this text depends on that order. The date goes
		/// through ToShortDateString, so the time is dropped and the format follows the current
		/// culture.
		/// </summary>
		public override String ToString()
		{
			String cadena="";
			
			cadena+=base.ToString();
			
			cadena += sCURPNino					+ "|";
			cadena += sApellidoPaterno			+ "|";
			cadena += sApellidoMaterno			+ "|";
			cadena += sNombreNino				+ "|";
			cadena += sNSS						+ "|";
			cadena += sNombreDirectora			+ "|";
			cadena += sNombreGuarderia          + "|";
			cadena += sCveNumeroUnidad			+ "|";
			cadena += siCveEstatus				+ "|";
			cadena += dFecha.ToShortDateString()+ "|";
			
			return  cadena;
		}
	}
    #endregion

    #region NinoExtendedDto
	/// <summary>
	/// Most added members are nullable so that StartNullDto can mark them missing. Until then, the
	/// nullable numbers, option and date start as 0, 0.0 or the current time rather than null.
	/// </summary>
	public class NinoExtendedDto : NinoDto
	{
		private int? iopcion = 0;
		private string sdescEstatus = "";
		private string sdescSala = "";
		private string stallaPerinatal = "";
		private decimal? npesoPerinatal = 0.0m;
		private string sdescVacuna = "";
		private DateTime? dfechaAplic = DateTime.Now;
		private string sdescLocalidad = "";
		private string sdescRegion = "";
		private string scvenumerosala = "";
		private string smesIngreso = "";
		private string snombreCompleto = "";
		private string scvedelegacion = "";
		private string scvenumerounidad = "";
		private string scveturno = "";
		private string sinicioreporte = "";
		private Nullable<int> imes = 0;
		private Nullable<int> ianio = 0;
        private decimal? npesoingreso = 0.0m;
        private decimal? ntallaingreso = 0.0m;
        private string sevalpeso = "";
        private string sevaltalla = "";
		
		public NinoExtendedDto()
		{}
		
		/// <summary>
		/// Copies the NinoDto part through the base constructor, then all twenty-two added fields.
		/// </summary>
		public NinoExtendedDto(NinoExtendedDto dto) : base(dto)
		{
            iopcion = dto.iopcion;
			sdescEstatus = dto.sdescEstatus;
			sdescSala = dto.sdescSala;
			stallaPerinatal = dto.stallaPerinatal;
			npesoPerinatal = dto.npesoPerinatal;
			sdescVacuna = dto.sdescVacuna;
			dfechaAplic = dto.dfechaAplic;
			sdescLocalidad = dto.sdescLocalidad;
			sdescRegion = dto.sdescRegion;
			scvenumerosala = dto.scvenumerosala;
			smesIngreso = dto.smesIngreso;
			snombreCompleto = dto.snombreCompleto;
			scvedelegacion = dto.scvedelegacion;
			scvenumerounidad = dto.scvenumerounidad;
			scveturno = dto.scveturno;
			sinicioreporte = dto.sinicioreporte;
			imes = dto.imes;
            ianio = dto.ianio;
            npesoingreso = dto.npesoingreso;
            ntallaingreso = dto.ntallaingreso;
            sevalpeso = dto.sevalpeso;
            sevaltalla = dto.sevaltalla;
		}
		
		/// <summary>
		/// Builds the extended object from a plain NinoDto. Only the base part is copied, and every
		/// added field keeps its initializer value: empty strings, zeros and the current time.
		/// </summary>
		public NinoExtendedDto(NinoDto dto): base(dto)
		{
		}

        public String sEvalPeso
        {
            get { return sevalpeso; }
            set { sevalpeso = value; }
        }

        public String sEvalTalla
        {
            get { return sevaltalla; }
            set { sevaltalla = value; }
        }
        public Nullable<decimal> nPesoIngreso 
		{ 
			get { return npesoingreso; } 
			set { npesoingreso = value; } 
		} 
		public Nullable<decimal> nTallaIngreso 
		{ 
			get { return ntallaingreso; } 
			set { ntallaingreso = value; } 
		} 
        public Nullable<int> iOpcion
        {
            get { return iopcion; }
            set { iopcion = value; }
        }
		public String sDescSala 
		{ 
			get { return sdescSala; } 
			set { sdescSala = value; } 
		} 
		
		public String sDescEstatus 
		{ 
			get { return sdescEstatus; } 
			set { sdescEstatus = value; } 
		} 
		
		public String sTallaPerinatal 
		{ 
			get { return stallaPerinatal; } 
			set { stallaPerinatal = value; } 
		} 
		
		public Nullable<decimal> nPesoPerinatal 
		{ 
			get { return npesoPerinatal; } 
			set { npesoPerinatal = value; } 
		} 
		
		public String sDescVacuna 
		{ 
			get { return sdescVacuna; } 
			set { sdescVacuna = value; } 
		} 
		
		public Nullable<DateTime> dFechaAplic 
		{ 
			get { return dfechaAplic; } 
			set { dfechaAplic = value; } 
		} 
		
		public String sDescLocalidad 
		{ 
			get { return sdescLocalidad; } 
			set { sdescLocalidad = value; } 
		} 
		
		public String sDescRegion 
		{ 
			get { return sdescRegion; } 
			set { sdescRegion = value; } 
		} 
		
		public String sCveNumeroSala 
		{ 
			get { return scvenumerosala; } 
			set { scvenumerosala = value; } 
		} 
		
		public String sMesIngreso 
		{ 
			get { return smesIngreso; } 
			set { smesIngreso = value; } 
		} 
		
		public String sNombreCompleto 
		{ 
			get { return snombreCompleto; } 
			set { snombreCompleto = value; } 
		} 
		
		public String sCveDelegacion 
		{ 
			get { return scvedelegacion; } 
			set { scvedelegacion = value; } 
		} 
		
		public String sCveNumeroUnidad 
		{ 
			get { return scvenumerounidad; } 
			set { scvenumerounidad = value; } 
		} 
		
		public String sCveTurno 
		{ 
			get { return scveturno; } 
			set { scveturno = value; } 
		} 
		
		public String sInicioReporte 
		{ 
			get { return sinicioreporte; } 
			set { sinicioreporte = value; } 
		} 
		
		public Nullable<int> iMes 
		{ 
			get { return imes; } 
			set { imes = value; } 
		} 
		
		public Nullable<int> iAnio 
		{ 
			get { return ianio; } 
			set { ianio = value; } 
		} 
		
		/// <summary>
		/// Appends the twenty-two added values after the base text, each ending in a pipe. A null
		/// string, or a nullable with no value, becomes an empty column, so after StartNullDto the
		/// added part prints as twenty-two bare pipes. nTallaIngreso is written before
		/// nPesoIngreso, the reverse of their declaration order. dFechaAplic uses the default date
		/// format, which includes the time.
		/// </summary>
		public override String ToString()
		{
            string cadena="";
            cadena+= base.ToString();
            cadena+= iOpcion                + "|";
			cadena+= sDescSala				+ "|";
			cadena+= sDescEstatus			+ "|";
			cadena+= sTallaPerinatal		+ "|";
			cadena+= nPesoPerinatal			+ "|";
			cadena+= sDescVacuna			+ "|";
			cadena+= dFechaAplic			+ "|";
			cadena+= sDescLocalidad			+ "|";
			cadena+= sDescRegion			+ "|";
			cadena+= sCveNumeroSala			+ "|";
			cadena+= sMesIngreso			+ "|";
			cadena+= sNombreCompleto		+ "|";
			cadena+= sCveDelegacion			+ "|";
			cadena+= sCveNumeroUnidad		+ "|";
			cadena+= sCveTurno				+ "|";
			cadena+= sInicioReporte			+ "|";
			cadena+= iMes					+ "|";
			cadena+= iAnio					+ "|";
			cadena+= nTallaIngreso.ToString() + "|";
            cadena+= nPesoIngreso.ToString()+ "|";
            cadena+= sEvalPeso + "|";
            cadena+= sEvalTalla + "|";
			return  cadena;
		}
        /// <summary>
        /// Sets every added value to null, some through properties and some straight to fields,
        /// with the same result either way. The base StartNullDto is called last so the NinoDto
        /// part is cleared as well.
        /// </summary>
        public override void StartNullDto()
        {
            iOpcion=null;
            sDescSala=null;
            sDescEstatus=null;
            sTallaPerinatal=null;
            npesoPerinatal = null;
            sDescVacuna=null;
            dFechaAplic=null;
            sDescLocalidad=null;
            sDescRegion=null;
            sCveNumeroSala=null;
            sMesIngreso=null;
            sNombreCompleto=null;
            sCveDelegacion=null;
            sCveNumeroUnidad=null;
            sCveTurno=null;
            sInicioReporte=null;
            iMes=null;
            iAnio=null;
            nPesoIngreso = null;
            nTallaIngreso=null;
            sevalpeso=null;
            sevaltalla=null;
            base.StartNullDto();
        }
	}
    #endregion
}
