/*
 * Holds one unit's record: its number, delegation, type, subdelegation, budget, scheme and
 * locality keys, plus name, capacity and director. It also keeps contact data, address, last room
 * values, a cycle end date, a fee, fiscal data, region and locality descriptions, a start date,
 * entry and exit times and an employer registration. The full constructor and the copy constructor
 * each assign 33 fields one by one, while srfc is reachable only through the sRFC property.
 * ToString flattens the record into pipe-terminated segments after the base class text, using the
 * current culture to format dates and the fee.
 */
using System;

namespace BELDETOR.Dto {

	public class UnidadDto : AbstractDto {

		public UnidadDto() { 
		}
		/// <summary>
		/// Takes 33 values in field declaration order, leaving out srfc; many neighbouring
		/// parameters are strings, so swapped arguments compile and only show up as misplaced data.
		/// </summary>
		public UnidadDto(string scveNumeroUnidad,
									string scveDelegacion,
									string scveTipoUnidad,
									string snombre,
									string scvePresupuestal,
									int icapacidad,
									string scveSubdelegacion,
									string snumeroGuia,
									string scveUnidadSINDO,
									string sdirectora,
									string stelefono,
									string sextension,
									string scorreoElectronico,
									string scalle,
									string snumeroExterior,
									string snumeroInterior,
									string scolonia,
									string scodigoPostal,
									string sultimaSalaAse,
									string sultimaSalaDRARONO,
									DateTime dfechaFinCiclo,
									string scveEsquema,
									string scveLocalidad,
									double docuota,
									string scurp,
									string sdomicilioFiscal,
									string sdescLocalidad,
									string sdescRegion,
									DateTime? dfechainicio, 
									string scvePrei,
								 	DateTime? dhoraEntrada,
								 	DateTime? dhoraSalida,
									string sregistroPatronal) {
			this.scveNumeroUnidad						= scveNumeroUnidad;
			this.scveDelegacion							= scveDelegacion;							
			this.scveTipoUnidad							= scveTipoUnidad;							
			this.snombre								= snombre;								
			this.scvePresupuestal						= scvePresupuestal;							
			this.icapacidad								= icapacidad;							
			this.scveSubdelegacion						= scveSubdelegacion;						
			this.snumeroGuia							= snumeroGuia;							
			this.scveUnidadSINDO						= scveUnidadSINDO;							
			this.sdirectora								= sdirectora;							
			this.stelefono								= stelefono;							
			this.sextension								= sextension;							
			this.scorreoElectronico						= scorreoElectronico;						
			this.scalle									= scalle;							
			this.snumeroExterior						= snumeroExterior;						
			this.snumeroInterior						= snumeroInterior;						
			this.scolonia								= scolonia;							
			this.scodigoPostal							= scodigoPostal;						
			this.sultimaSalaAse							= sultimaSalaAse;							
			this.sultimaSalaDRARONO						= sultimaSalaDRARONO;							
			this.dfechaFinCiclo							= dfechaFinCiclo;							
			this.scveEsquema							= scveEsquema;							
			this.scveLocalidad							= scveLocalidad;							
			this.docuota								= docuota;
			this.scurp									= scurp;
			this.sdomicilioFiscal						= sdomicilioFiscal;
			this.sdescLocalidad							= sdescLocalidad;
			this.sdescRegion							= sdescRegion;
			// The three nullable values are stored as passed, null included.
			this.dfechainicio							= dfechainicio;
			this.scvePrei 								= scvePrei;
			this.dhoraEntrada							= dhoraEntrada;
			this.dhoraSalida							= dhoraSalida;
			this.sregistroPatronal						= sregistroPatronal;
		}
		
		/// <summary>
		/// Copies the same 33 fields the full constructor sets, so a copy starts with an empty
		/// sRFC; nothing from dto is passed to the base constructor.
		/// </summary>
		public UnidadDto(UnidadDto dto) { 
			this.scveNumeroUnidad						= dto.scveNumeroUnidad;
			this.scveDelegacion							= dto.scveDelegacion;
			this.scveTipoUnidad							= dto.scveTipoUnidad;
			this.snombre								= dto.snombre;
			this.scvePresupuestal						= dto.scvePresupuestal;
			this.icapacidad								= dto.icapacidad;
			this.scveSubdelegacion						= dto.scveSubdelegacion;
			this.snumeroGuia							= dto.snumeroGuia;
			this.scveUnidadSINDO						= dto.scveUnidadSINDO;
			this.sdirectora								= dto.sdirectora;
			this.stelefono								= dto.stelefono;
			this.sextension								= dto.sextension;
			this.scorreoElectronico						= dto.scorreoElectronico;
			this.scalle									= dto.scalle;
			this.snumeroExterior						= dto.snumeroExterior;
			this.snumeroInterior						= dto.snumeroInterior;
			this.scolonia								= dto.scolonia;
			this.scodigoPostal							= dto.scodigoPostal;
			this.sultimaSalaAse							= dto.sultimaSalaAse;
			this.sultimaSalaDRARONO						= dto.sultimaSalaDRARONO;
			this.dfechaFinCiclo							= dto.dfechaFinCiclo;
			this.scveEsquema							= dto.scveEsquema;
			this.scveLocalidad							= dto.scveLocalidad;
			this.docuota								= dto.docuota;
			this.scurp									= dto.scurp;
			this.sdomicilioFiscal						= dto.sdomicilioFiscal;
			this.sdescLocalidad							= dto.sdescLocalidad;
			this.sdescRegion							= dto.sdescRegion;
			this.dfechainicio							= dto.dfechainicio;
			this.scvePrei 								= dto.scvePrei;
			this.dhoraEntrada							= dto.dhoraEntrada;
			this.dhoraSalida							= dto.dhoraSalida;
			this.sregistroPatronal						= dto.sregistroPatronal;
		}

		private string scveNumeroUnidad		= "";
		private string scveDelegacion		= "";
		private string scveTipoUnidad		= "";
		private string snombre				= "";
		private string scvePresupuestal		= "";
		/// <summary>
		/// Capacity defaults to 0 and no range is enforced, so negative values are stored as given.
		/// </summary>
		private int icapacidad				= 0;
		private string scveSubdelegacion	= "";
		private string snumeroGuia			= "";
		private string scveUnidadSINDO		= "";
		private string sdirectora			= "";
		private string stelefono			= "";
		private string sextension			= "";
		private string scorreoElectronico	= "";
		private string scalle				= "";
		private string snumeroExterior		= "";
		private string snumeroInterior		= "";
		private string scolonia				= "";
		private string scodigoPostal		= "";
		private string sultimaSalaAse		= "";
		private string sultimaSalaDRARONO		= "";
		/// <summary>
		/// Unlike the nullable dates below, this one is never null: it starts at construction time,
		/// so an empty DTO already carries a real-looking cycle end date.
		/// </summary>
		private DateTime dfechaFinCiclo		= DateTime.Now;
		private string scveEsquema			= "";
		private string scveLocalidad		= "";
		/// <summary>
		/// Formatted by ToString with the current culture's decimal separator, so 12.5 may appear
		/// as "12,5".
		/// </summary>
		private double docuota				= 0.0;
		private string scurp 				= "";
		private string sdomicilioFiscal		= "";
		private string sdescLocalidad		= "";
		private string sdescRegion			= "";
		/// <summary>
		/// Not a constructor parameter and not copied; it changes only through the sRFC setter.
		/// </summary>
		private string srfc					= "";

		/// <summary>
		/// These three start as null, meaning not set; ToString writes an empty segment for each of
		/// them in that case.
		/// </summary>
		private DateTime? dfechainicio  = null;
		private string scvePrei = "";
		private DateTime? dhoraEntrada 	= null;
		private DateTime? dhoraSalida 	= null;
		private string sregistroPatronal = "";


		public string sCveNumeroUnidad {
			get { return scveNumeroUnidad;}
			set {scveNumeroUnidad =value;}
		}
		public string sCveDelegacion {
			get { return scveDelegacion;}
			set {scveDelegacion =value;}
		}
		public string sCveTipoUnidad {
			get { return scveTipoUnidad;}
			set {scveTipoUnidad =value;}
		}
		public string sNombre {
			get { return snombre;}
			set {snombre =value;}
		}
		public string sCvePresupuestal {
			get { return scvePresupuestal;}
			set {scvePresupuestal =value;}
		}
		public int iCapacidad {
			get { return icapacidad;}
			set {icapacidad =value;}
		}
		public string sCveSubdelegacion {
			get { return scveSubdelegacion;}
			set {scveSubdelegacion =value;}
		}
		public string sNumeroGuia {
			get { return snumeroGuia;}
			set {snumeroGuia =value;}
		}
		public string sCveUnidadSINDO {
			get { return scveUnidadSINDO;}
			set {scveUnidadSINDO =value;}
		}
		public string sDirectora {
			get { return sdirectora;}
			set {sdirectora =value;}
		}
	   public string sTelefono {
			get { return stelefono;}
			set {stelefono =value;}
		}
		public string sExtension {
			get { return sextension;}
			set {sextension =value;}
		}
		public string sCorreoElectronico {
			get { return scorreoElectronico;}
			set {scorreoElectronico =value;}
		}
		public string sCalle {
			get { return scalle;}
			set {scalle =value;}
		}
		public string sNumeroExterior {
			get { return snumeroExterior;}
			set {snumeroExterior =value;}
		}
		public string sNumeroInterior {
			get { return snumeroInterior;}
			set {snumeroInterior =value;}
		}
		public string sColonia {
			get { return scolonia;}
			set {scolonia =value;}
		}
		public string sCodigoPostal {
			get { return scodigoPostal;}
			set {scodigoPostal =value;}
		}
		public string sUltimaSalaAse {
			get { return sultimaSalaAse;}
			set {sultimaSalaAse =value;}
		}
		public string sUltimaSalaDRARONO {
			get { return sultimaSalaDRARONO;}
			set {sultimaSalaDRARONO =value;}
		}
		public DateTime dFechaFinCiclo {
			get { return dfechaFinCiclo;}
			set {dfechaFinCiclo =value;}
		}
		public string sCveEsquema {
			get { return scveEsquema;}
			set {scveEsquema =value;}
		}
		public string sCveLocalidad {
			get { return scveLocalidad;}
			set {scveLocalidad =value;}
		}
		public double doCuota {
			get { return docuota;}
			set {docuota =value;}
		}
		public string sCurp {
			get { return scurp;}
			set {scurp =value;}
		}
		public string sDomicilioFiscal {
			get { return sdomicilioFiscal;}
			set {sdomicilioFiscal =value;}
		}
		public string sDescLocalidad {
			get { return sdescLocalidad;}
			set {sdescLocalidad =value;}
		}
		public string sDescRegion {
			get { return sdescRegion;}
			set {sdescRegion =value;}
		}
		/// <summary>
		/// Returns "" until a caller sets it, including on objects made by either constructor.
		/// </summary>
		public string sRFC {
			get { return srfc;}
			set {srfc =value;}
		}
		public DateTime? dFechaInicio {
			get { return dfechainicio;}
			set { dfechainicio =value;}
		}
		public string sCvePrei {
			get { return scvePrei;}
			set { scvePrei = value;}
		}
		public DateTime? dHoraEntrada {
			get {return dhoraEntrada;}
			set { dhoraEntrada = value;}
		}
		public DateTime? dHoraSalida {
			get { return dhoraSalida;}
			set { dhoraSalida = value;}
		}
		public string sRegistroPatronal {
			get { return sregistroPatronal;}
			set { sregistroPatronal =value;}
		}
		
		/// <summary>
		/// The output has 34 segments after the base text, each ending in '|'. sColonia is not
		/// among them and dFechaInicio appears twice, so any reader that splits by position must
		/// use exactly this order.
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
			s += sCveNumeroUnidad + "|";
			s += sCveDelegacion + "|";																				   
			s += sCveTipoUnidad + "|";																				   
			s += sNombre + "|";																			   
			// Reads the backing field directly; it is the same value the sCvePresupuestal property
			// returns.
			s += scvePresupuestal + "|";																				   
			s += iCapacidad + "|";																			   
			s += sCveSubdelegacion + "|";																			   
			s += sNumeroGuia + "|";																		   
			s += sCveUnidadSINDO + "|";																				  
			s += sDirectora + "|";																			   
			s += sTelefono + "|";																			   
			s += sExtension + "|";																			   
			s += sCorreoElectronico + "|";																			   
			s += sCalle + "|";																			   
			s += sNumeroExterior + "|";																			   
			s += sNumeroInterior + "|";																			   
			s += sCodigoPostal + "|";																			   
			s += sUltimaSalaAse + "|";																			   
			s += sUltimaSalaDRARONO + "|";																			   
			// A non-nullable DateTime, so this segment always holds a date and time in the current
			// culture's default format.
			s += dFechaFinCiclo + "|";																			   
			s += sCveEsquema + "|";																			   
			s += sCveLocalidad + "|";																			   
			s += doCuota + "|";																			   
			s += sCurp + "|";																			   
			s += sDomicilioFiscal + "|";																			   
			s += sDescLocalidad + "|";																			   
			s += sDescRegion + "|";																			   
			s += sRFC + "|";																			   
			// Concatenating a null DateTime? yields an empty string, so this segment is empty when
			// no start date is set; otherwise it holds the full date and time.
			s += dFechaInicio + "|";
			// The second segment for the same value keeps only the short date in the current
			// culture's pattern, without the time.
			s += (dFechaInicio.HasValue ? dFechaInicio.Value.ToShortDateString() : "") + "|";																			   
			s += sCvePrei + "|";																			   
			// Entry and exit are written with ToShortDateString, so only their date part appears
			// and the time of day is not in the text; null gives an empty segment.
			s += (dHoraEntrada.HasValue ? dHoraEntrada.Value.ToShortDateString() : "") + "|";																			   
			s += (dHoraSalida.HasValue ? dHoraSalida.Value.ToShortDateString() : "") + "|";																			   
			// Last segment; because the string ends with '|', splitting it on '|' yields a
			// trailing empty entry.
			s += sRegistroPatronal + "|";																			   
			// Retorno
			return s;
		}
	}
}
