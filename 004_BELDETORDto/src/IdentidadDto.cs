/*
 * Carries one login identity: person and profile keys, a login, a password with its confirmation,
 * a lifetime date, an active flag and a password date kept as text. Instances are built in one of
 * three ways: empty, with strings "" and the lifetime set to the moment of construction; from all
 * eight values; or as a copy of another instance. ToString flattens them into one pipe-terminated
 * line after the base class text.
 */
using System;

namespace BELDETOR.Dto {

	public class IdentidadDto : AbstractDto {

		public IdentidadDto() { 
		}
		/// <summary>
		/// confirmPass comes last in the parameter list, although it is stored next to the
		/// password, so positional callers must pass it eighth.
		/// </summary>
		public IdentidadDto(
			string soidPersona,
			string soidPerfil,
			string slogin,
			string spwd,
			DateTime dtiempoVida,
			string sactivo,
			string sfecPwd,
			string confirmPass) {
			this.soidPersona					= soidPersona;
			this.soidPerfil						= soidPerfil;
			this.slogin							= slogin;
			this.spwd							= spwd;
			this.sconfirmPwd					= confirmPass;
			this.dtiempoVida					= dtiempoVida;
			this.sactivo						= sactivo;
			this.sfecPwd						= sfecPwd;
		}
		/// <summary>
		/// Copies the eight fields of this class; nothing from dto is handed to the base
		/// constructor.
		/// </summary>
		public IdentidadDto(IdentidadDto dto) { 
			this.soidPersona					= dto.soidPersona;
			this.soidPerfil						= dto.soidPerfil;
			this.slogin							= dto.slogin;
			this.spwd							= dto.spwd;
			this.sconfirmPwd					= dto.sconfirmPwd;
			this.dtiempoVida					= dto.dtiempoVida;
			this.sactivo						= dto.sactivo;
			this.sfecPwd						= dto.sfecPwd;
		}

		private string		soidPersona		= "";
		private string		soidPerfil		= "";
		private string		slogin			= "";
		private string		spwd			= "";
		private string		sconfirmPwd		= "";
		/// <summary>
		/// Evaluated per instance at construction, so an empty-built DTO holds its creation time
		/// rather than a fixed value.
		/// </summary>
		private DateTime	dtiempoVida		= DateTime.Now;
		private string		sactivo			= "";
		private string		sfecPwd			= "";

		public string sOIDPersona {
			get { return soidPersona;}
			set {soidPersona =value;}
		}
		public string sOIDPerfil {	
			get { return soidPerfil;}
			set {soidPerfil =value;}
		}
		public string sLogin {
			get { return slogin;}
			set {slogin =value;}
		}
		public string sPwd {
			get { return spwd;}
			set {spwd =value;}
		}
		public string sConfirmPwd {
			get { return sconfirmPwd;}
			set {sconfirmPwd =value;}
		}		
		public DateTime dTiempoVida {
			get { return dtiempoVida;}
			set {dtiempoVida =value;}
		}
		public string sActivo {
			get { return sactivo;}
			set {sactivo =value;}
		}
		public string sFecPwd {
			get { return sfecPwd;}
			set {sfecPwd =value;}
		}
		public override string ToString () {
			string s = "";
			
			// **********************************
			//  datos de INicio
			// **********************************
			s += base.ToString();

			// **********************************
			//  datos de Identidad
			// **********************************
			s += sOIDPersona + "|";
			s += sOIDPerfil + "|";		
			s += sLogin + "|";		
			s += sPwd + "|";		
			s += sconfirmPwd + "|";		
			// Formatted with the current culture's default date and time pattern, so this
			// segment's text differs between machines.
			s += dTiempoVida + "|";		
			s += sActivo + "|";		
			s += sFecPwd + "|";		
			return s;
		}	
	}
}
