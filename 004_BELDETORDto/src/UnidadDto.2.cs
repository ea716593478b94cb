/*
 * Holds a full unit record in private fields behind get/set properties. It covers location and
 * administrative keys, name, capacity, contact details and street address. It also holds fiscal
 * identifiers, a Double amount (doCuota), cycle and start dates, entry and exit times,
 * registration and SEP strings, a byte status and a closing date. Instances are filled by setters
 * after the empty constructor or by the copy constructor. ToString writes values in a fixed
 * pipe-separated order after the base class text, printing empty nullable dates as empty fields.
 */
using System;

namespace BELDETOR.Dto
{	
	public class UnidadDto :AbstractDto
	{
		private System.String scveNumeroUnidad="";
		private System.String scveDelegacion="";
		private System.String scveTipoUnidad="";
		private System.String snombre="";
		private System.String scvePresupuestal="";
		private System.Int32 icapacidad=0;
		private System.String scveSubdelegacion="";
		private System.String snumeroGuia="";
		private System.String scveUnidadSINDO="";
		private System.String sdirectora="";
		private System.String stelefono="";
		private System.String sextension="";
		private System.String scorreoElectronico="";
		private System.String scalle="";
		private System.String snumeroExterior="";
		private System.String snumeroInterior="";
		private System.String scolonia="";
		private System.String scodigoPostal="";
		private System.String sultimaSalaAse="";
		private System.String sultimaSalaDRARONO="";
		/// <summary>
		/// Defaults to DateTime.Now (local time) at construction, so an instance never filled in
		/// still reports a real date rather than DateTime.MinValue.
		/// </summary>
		private System.DateTime dfechaFinCiclo = System.DateTime.Now;
		private System.String scveEsquema="";
		private System.String scveLocalidad="";
		private System.Double docuota=0;
		private System.String scurp="";
		private System.String sdomicilioFiscal="";
		private System.String sdescLocalidad="";
		private System.String sdescRegion="";
		private System.String srfc="";
		/// <summary>
		/// new Nullable&lt;DateTime&gt;() has no value, so the start date and the entry and exit
		/// times start as null, unlike the cycle end date.
		/// </summary>
		private System.Nullable<System.DateTime> dfechainicio = new System.Nullable<System.DateTime>();
		private System.String scvePrei="";
		private System.Nullable<System.DateTime> dhoraEntrada= new System.Nullable<System.DateTime>();
		private System.Nullable<System.DateTime> dhoraSalida = new System.Nullable<System.DateTime>();
		private System.String sregistroPatronal="";
        private System.String sincorporacionSEP = "";
        private System.String sregistroSEP = "";
        /// <summary>
        /// No initialiser: the Byte status starts at 0 and can only hold 0 to 255.
        /// </summary>
        private System.Byte icveestatus;
        /// <summary>
        /// Also without an initialiser, so the closing date starts as null.
        /// </summary>
        private System.Nullable<System.DateTime> dcierreDefinitivo;

		public UnidadDto()
		{
		}

        /// <summary>
        /// The copy constructor copies every field of the unit.
        /// </summary>
        public UnidadDto(UnidadDto dto)
		{
			// A null source throws NullReferenceException on this first read, before any field is
			// assigned.
			this.scveNumeroUnidad=dto.scveNumeroUnidad;
			this.scveDelegacion=dto.scveDelegacion;
			this.scveTipoUnidad=dto.scveTipoUnidad;
			this.snombre=dto.snombre;
			this.scvePresupuestal=dto.scvePresupuestal;
			this.icapacidad=dto.icapacidad;
			this.scveSubdelegacion=dto.scveSubdelegacion;
			this.snumeroGuia=dto.snumeroGuia;
			this.scveUnidadSINDO=dto.scveUnidadSINDO;
			this.sdirectora=dto.sdirectora;
			this.stelefono=dto.stelefono;
			this.sextension=dto.sextension;
			this.scorreoElectronico=dto.scorreoElectronico;
			this.scalle=dto.scalle;
			this.snumeroExterior=dto.snumeroExterior;
			this.snumeroInterior=dto.snumeroInterior;
			this.scolonia=dto.scolonia;
			this.scodigoPostal=dto.scodigoPostal;
			this.sultimaSalaAse=dto.sultimaSalaAse;
			this.sultimaSalaDRARONO=dto.sultimaSalaDRARONO;
			this.dfechaFinCiclo=dto.dfechaFinCiclo;
			this.scveEsquema=dto.scveEsquema;
			this.scveLocalidad=dto.scveLocalidad;
			this.docuota=dto.docuota;
			this.scurp=dto.scurp;
			this.sdomicilioFiscal=dto.sdomicilioFiscal;
			this.sdescLocalidad=dto.sdescLocalidad;
			this.sdescRegion=dto.sdescRegion;
			this.srfc=dto.srfc;
			this.dfechainicio=dto.dfechainicio;
			this.scvePrei=dto.scvePrei;
			this.dhoraEntrada=dto.dhoraEntrada;
			this.dhoraSalida=dto.dhoraSalida;
			this.sregistroPatronal=dto.sregistroPatronal;
			this.sincorporacionSEP=dto.sincorporacionSEP;
			this.sregistroSEP=dto.sregistroSEP;
			this.icveestatus=dto.icveestatus;
			this.dcierreDefinitivo=dto.dcierreDefinitivo;
		}

		public System.String sCveNumeroUnidad
		{
			set { this.scveNumeroUnidad=value; }
			get { return this.scveNumeroUnidad; }
		}
		public System.String sCveDelegacion
		{
			set { this.scveDelegacion=value; }
			get { return this.scveDelegacion; }
		}
		public System.String sCveTipoUnidad
		{
			set { this.scveTipoUnidad=value; }
			get { return this.scveTipoUnidad; }
		}
		public System.String sNombre
		{
			set { this.snombre=value; }
			get { return this.snombre; }
		}
		public System.String sCvePresupuestal
		{
			set { this.scvePresupuestal=value; }
			get { return this.scvePresupuestal; }
		}
		public System.Int32 iCapacidad
		{
			set { this.icapacidad=value; }
			get { return this.icapacidad; }
		}
		public System.String sCveSubdelegacion
		{
			set { this.scveSubdelegacion=value; }
			get { return this.scveSubdelegacion; }
		}
		public System.String sNumeroGuia
		{
			set { this.snumeroGuia=value; }
			get { return this.snumeroGuia; }
		}
		public System.String sCveUnidadSINDO
		{
			set { this.scveUnidadSINDO=value; }
			get { return this.scveUnidadSINDO; }
		}
		public System.String sDirectora
		{
			set { this.sdirectora=value; }
			get { return this.sdirectora; }
		}
		public System.String sTelefono
		{
			set { this.stelefono=value; }
			get { return this.stelefono; }
		}
		public System.String sExtension
		{
			set { this.sextension=value; }
			get { return this.sextension; }
		}
		public System.String sCorreoElectronico
		{
			set { this.scorreoElectronico=value; }
			get { return this.scorreoElectronico; }
		}
		public System.String sCalle
		{
			set { this.scalle=value; }
			get { return this.scalle; }
		}
		public System.String sNumeroExterior
		{
			set { this.snumeroExterior=value; }
			get { return this.snumeroExterior; }
		}
		public System.String sNumeroInterior
		{
			set { this.snumeroInterior=value; }
			get { return this.snumeroInterior; }
		}
		public System.String sColonia
		{
			set { this.scolonia=value; }
			get { return this.scolonia; }
		}
		public System.String sCodigoPostal
		{
			set { this.scodigoPostal=value; }
			get { return this.scodigoPostal; }
		}
		public System.String sUltimaSalaAse
		{
			set { this.sultimaSalaAse=value; }
			get { return this.sultimaSalaAse; }
		}
		public System.String sUltimaSalaDRARONO
		{
			set { this.sultimaSalaDRARONO=value; }
			get { return this.sultimaSalaDRARONO; }
		}
		/// <summary>
		/// Non-nullable, so unlike dFechaInicio it can never be null; callers must store a concrete
		/// date to replace the construction-time default.
		/// </summary>
		public System.DateTime dFechaFinCiclo
		{
			set { this.dfechaFinCiclo=value; }
			get { return this.dfechaFinCiclo; }
		}		
		public System.String sCveEsquema
		{
			set { this.scveEsquema=value; }
			get { return this.scveEsquema; }
		}
		public System.String sCveLocalidad
		{
			set { this.scveLocalidad=value; }
			get { return this.scveLocalidad; }
		}
		public System.Double doCuota
		{
			set { this.docuota=value; }
			get { return this.docuota; }
		}
		public System.String sCurp
		{
			set { this.scurp=value; }
			get { return this.scurp; }
		}
		public System.String sDomicilioFiscal
		{
			set { this.sdomicilioFiscal=value; }
			get { return this.sdomicilioFiscal; }
		}
		public System.String sDescLocalidad
		{
			set { this.sdescLocalidad=value; }
			get { return this.sdescLocalidad; }
		}
		public System.String sDescRegion
		{
			set { this.sdescRegion=value; }
			get { return this.sdescRegion; }
		}
		public System.String sRFC
		{
			set { this.srfc=value; }
			get { return this.srfc; }
		}
		/// <summary>
		/// HasValue false means no start date; assigning null clears a previous value.
		/// </summary>
		public System.Nullable<System.DateTime> dFechaInicio
		{
			set { this.dfechainicio=value; }
			get { return this.dfechainicio; }
		}
		public System.String sCvePrei
		{
			set { this.scvePrei=value; }
			get { return this.scvePrei; }
		}
        public System.Nullable<System.DateTime> dHoraEntrada
		{
			set { this.dhoraEntrada=value; }
			get { return this.dhoraEntrada; }
		}
        public System.Nullable<System.DateTime> dHoraSalida
		{
			set { this.dhoraSalida=value; }
			get { return this.dhoraSalida; }
		}
		public System.String sRegistroPatronal
		{
			set { this.sregistroPatronal=value; }
			get { return this.sregistroPatronal; }
		}
        public String sIncorporacionSEP
        {
            set { this.sincorporacionSEP = value; }
            get { return this.sincorporacionSEP; }
        }
        public String sRegistroSEP
        {
            set { this.sregistroSEP = value; }
            get { return this.sregistroSEP; }
        }

        /// <summary>
        /// Assigning an int needs an explicit cast to Byte, and in unchecked code a cast of 256
        /// wraps to 0.
        /// </summary>
        public Byte iCveEstatus
        {
            set { this.icveestatus = value; }
            get { return this.icveestatus; }
        }

        public Nullable<DateTime> dCierreDefinitivo
        {
            set { this.dcierreDefinitivo = value; }
            get { return this.dcierreDefinitivo; }
        }

		public override string ToString()
		{
			// Pieces are appended in a fixed order, so consumers that split on '|' depend on
			// positions; inserting a line here shifts every later field.
			String sText = "";
			sText += base.ToString();
			sText += sCveNumeroUnidad + '|';
			sText += sCveDelegacion + '|';
			sText += sCveTipoUnidad + '|';
			sText += sNombre + '|';
			sText += scvePresupuestal + '|';
			sText += iCapacidad.ToString() + '|';
			sText += sCveSubdelegacion + '|';
			sText += sNumeroGuia + '|';
			sText += sCveUnidadSINDO + '|';
			sText += sDirectora + '|';
			sText += sTelefono + '|';
			sText += sExtension + '|';
			sText += sCorreoElectronico + '|';
			sText += sCalle + '|';
			sText += sNumeroExterior + '|';
			sText += sNumeroInterior + '|';
			sText += sCodigoPostal + '|';
			sText += sUltimaSalaAse + '|';
			sText += sUltimaSalaDRARONO + '|';
			// DateTime.ToString uses the current culture's general format, which includes the time
			// of day.
			sText += dFechaFinCiclo.ToString() + '|';
			sText += sCveEsquema + '|';
			sText += sCveLocalidad + '|';
			// Double.ToString also follows the current culture, so 1250.5 may print as "1250.5" or
			// "1250,5" depending on regional settings.
			sText += doCuota.ToString() + '|';
			sText += sCurp + '|';
			sText += sDomicilioFiscal + '|';
			sText += sDescLocalidad + '|';
			sText += sDescRegion + '|';
			sText += sRFC + '|';
            // Nullable<DateTime>.ToString gives "" when empty, so with no start date this line and
            // the next both add just "|". With a value, this line carries date and time and the
            // next carries only the short date.
            sText += dFechaInicio.ToString() + '|';
            sText += (dFechaInicio.HasValue ? dFechaInicio.Value.ToShortDateString() : "") + '|';
            sText += sCvePrei + '|';
            // Entry and exit values print through ToShortDateString, so only their date part
            // appears; a null one adds an empty field so later positions stay put.
            sText += (dHoraEntrada.HasValue ? dHoraEntrada.Value.ToShortDateString() : "") + '|';
            sText += (dHoraSalida.HasValue ? dHoraSalida.Value.ToShortDateString() : "") + '|';
            // sRegistroPatronal closes the text with a trailing pipe.
            sText += sRegistroPatronal + '|';
			return sText;
		}
	} 
}
