/*
 * Extends AseguradoDto with details of the insured person's child (names, shift, CURP, room and
 * month of entry), status descriptions, values labelled SINDO, a last service date, address
 * descriptions, a registration, a matricula and a dependents string. The copy constructor first
 * runs the base copy constructor and then assigns this class's values. After that it assigns a
 * long list of AseguradoDto properties again from dto, so those end equal to dto's whatever the
 * base step did. No ToString is declared here, so the inherited one applies and none of these
 * added fields reach its output unless the base version reads them.
 */
using System;

namespace BELDETOR.Dto.WebServices {

	public class AseguradoExtendedDto : AseguradoDto {

		public AseguradoExtendedDto() { 
		}
		/// <summary>
		/// Only the fields assigned in this constructor come from dto. Any other field of this
		/// class keeps its declared default in the copy. A field added
		/// to the class has to be added here as well, or copies will lose it.
		/// </summary>
		public AseguradoExtendedDto(AseguradoExtendedDto dto) : base(dto) {
			// Most values go through the public setters; the three just before the base block
			// instead read dto's backing fields directly, which stores the same values.
			this.sDescEstatus						= dto.sDescEstatus;
			this.sDescEstatusSINDO					= dto.sDescEstatusSINDO;
			this.sDelegacionSINDO					= dto.sDelegacionSINDO;
			this.sRegistroPatronalSINDO				= dto.sRegistroPatronalSINDO;
			this.sApellidoPaternoNino				= dto.sApellidoPaternoNino;
			this.sApellidoMaternoNino				= dto.sApellidoMaternoNino;
			this.sNombreNino						= dto.sNombreNino;
			this.sCveTurnoNino						= dto.sCveTurnoNino;
			this.sCurpNino							= dto.sCurpNino;
			this.sCveNumeroSalaNino					= dto.sCveNumeroSalaNino;			
			this.sMesIngreso						= dto.sMesIngreso;
			this.sNombreAseguradoSINDO				= dto.sNombreAseguradoSINDO;
			this.dUltimoDiaServicio					= dto.dUltimoDiaServicio;
			this.sDomicilio							= dto.sDomicilio;
			this.sDescMunicipio						= dto.sDescMunicipio;
			this.sdescEntidadFederativa				= dto.sdescEntidadFederativa;
			this.sregistroPatronal					= dto.sregistroPatronal;
			this.smatricula							= dto.smatricula;
			this.sNinosDependientes					= dto.sNinosDependientes;

			// **********************************
			//  datos de AseguradoDto
			// **********************************
			this.sApellidoPaterno					= dto.sApellidoPaterno;
			this.sNSS								= dto.sNSS;
			this.sApellidoMaterno					= dto.sApellidoMaterno;
			this.sNombre							= dto.sNombre;
			this.sCalle								= dto.sCalle;
			this.sNumeroExterior					= dto.sNumeroExterior;
			this.sNumeroInterior					= dto.sNumeroInterior;
			this.sColonia							= dto.sColonia;
			this.sCodigoPostal						= dto.sCodigoPostal;
			this.sCURP								= dto.sCURP;
			this.sTelefono							= dto.sTelefono;
			this.sGenero							= dto.sGenero;
			this.dFechaBajaSINDO					= dto.dFechaBajaSINDO;
			this.bPuedeDarBaja						= dto.bPuedeDarBaja;
			this.sAdscripcion						= dto.sAdscripcion;
			this.sCorreoElectronico					= dto.sCorreoElectronico;
			this.sCveEstadoCivil					= dto.sCveEstadoCivil;
			this.sCveUnidadMedica					= dto.sCveUnidadMedica;
			this.sCveParentesco						= dto.sCveParentesco;
			this.sCveDelegacion						= dto.sCveDelegacion;
			this.siCveEstatus						= dto.siCveEstatus;
			this.siCveMovimiento					= dto.siCveMovimiento;
			this.siCveMunicipio						= dto.siCveMunicipio;
			this.siCveEntidadFederativa				= dto.siCveEntidadFederativa;
			this.bVerificarDerecho					= dto.bVerificarDerecho;
			this.bAdaptacion						= dto.bAdaptacion;
			this.dFechaUltimaVerificacion			= dto.dFechaUltimaVerificacion;
			this.iEstatusSINDO						= dto.iEstatusSINDO;
			// If btFoto is an array or other reference type, both DTOs now point to the same
			// object instead of separate copies.
			this.btFoto								= dto.btFoto;		
		
		}

		/// <summary>
		/// All string fields start as "", so on an empty-built DTO these properties return ""
		/// rather than null until a caller assigns null.
		/// </summary>
		private string sapellidoPaternoNino			= "";
		private string sapellidoMaternoNino			= "";
		private string snombreNino					= "";
		private string scveTurnoNino				= "";
		private string scurpNino					= "";
		private string scveNumeroSalaNino			= "";
		private string sdescEstatus					= "";
		private string sdescEstatusSINDO			= "";
		private string sdelegacionSINDO				= "";
		private string sregistroPatronalSINDO		= "";
		private short sicveEstatusNino				= 0;
		private string smesIngresoSalaNino			= "";
		private string scveTurno					= "";
		private string snombreAseguradoSINDO		= "";
		/// <summary>
		/// Set to construction time by default; the copy constructor then overwrites it with dto's
		/// value.
		/// </summary>
		private DateTime dultimoDiaServicio			= DateTime.Now;
		private string smesIngreso					= "";
		private string sdomicilio					= "";
		private string sdescMunicipio				= "";
		private string sdescEntidadFederativa		= "";
		private string sninosDependientes			= "";
		private string sregistroPatronal			= "";
		private string smatricula					= "";

		public string sApellidoPaternoNino {
			get { return sapellidoPaternoNino;}
			set {sapellidoPaternoNino =value;}
		}
		public string sApellidoMaternoNino {
			get { return sapellidoMaternoNino;}
			set {sapellidoMaternoNino =value;}
		}
		public string sNombreNino {
			get { return snombreNino;}
			set {snombreNino =value;}
		}
		public string sCveTurnoNino {
			get { return scveTurnoNino;}
			set {scveTurnoNino =value;}
		}
		public string sCurpNino {
			get { return scurpNino;}
			set {scurpNino =value;}
		}
		public string sCveNumeroSalaNino {
			get { return scveNumeroSalaNino;}
			set {scveNumeroSalaNino =value;}
		}	
		public string sMesIngreso {
			get { return smesIngreso;}
			set {smesIngreso =value;}
		}
		public string sDescEstatus {
			get { return sdescEstatus;}
			set {sdescEstatus =value;}
		}
		public string sDescEstatusSINDO {
			get { return sdescEstatusSINDO;}
			set {sdescEstatusSINDO =value;}
		}

		public string sDelegacionSINDO {
			get { return sdelegacionSINDO;}
			set {sdelegacionSINDO =value;}
		}
		public string sRegistroPatronalSINDO {
			get { return sregistroPatronalSINDO;}
			set { sregistroPatronalSINDO =value;}
		}
		public string sNombreAseguradoSINDO {
			get { return snombreAseguradoSINDO;}
			set {snombreAseguradoSINDO =value;}
		}
		public DateTime dUltimoDiaServicio {
			get { return dultimoDiaServicio;}
			set {dultimoDiaServicio =value;}
		}
		public string sDomicilio {
			get { return sdomicilio;}
			set {sdomicilio =value;}
		}
		public string sDescMunicipio {
			get { return sdescMunicipio;}
			set {sdescMunicipio =value;}
		}

		public string sDescEntidadFederativa {
			get { return sdescEntidadFederativa;}
			set {sdescEntidadFederativa =value;}
		}
		public string sNinosDependientes {
			get { return sninosDependientes;}
			set {sninosDependientes =value;}
		}

		public string sRegistroPatronal {
			get { return sregistroPatronal;}
			set {sregistroPatronal =value;}
		}
		public string sMatricula {
			get { return smatricula;}
			set {smatricula =value;}
		}		
	
	}
}
