/*
 * Adds a person's name parts, login, password and a lifetime date on top of PerfilDto, with a copy
 * constructor and a pipe-delimited text form.
 */
using System;

namespace BELDETOR.Dto.AccesoComun
{
	public class PerfilExtendedDto : PerfilDto {
		private string	snombre =  "";
		private string	sapellidoPaterno =  "";
		private string	sapellidoMaterno =  "";
		private string	slogin =  "";
		private string	spwd =  "";		
		/// <summary>
		/// Defaults to the moment the instance is created, so an unset lifetime reads as
		/// construction time rather than DateTime.MinValue.
		/// </summary>
		private DateTime	dtiempoVida = DateTime.Now;		

		
		public PerfilExtendedDto()
		{
		}

		/// <summary>
		/// Copies the six fields declared here plus sOIDPerfil, sDescripcion and siIsPermanente
		/// from the base type; a null dto throws NullReferenceException on the first read.
		/// </summary>
		public PerfilExtendedDto(PerfilExtendedDto dto)		{
			sNombre = dto.sNombre;
			sApellidoPaterno = dto.sApellidoPaterno;
			sApellidoMaterno = dto.sApellidoMaterno;
			sLogin = dto.sLogin;
			sPwd = dto.sPwd;	
			dTiempoVida = dto.dTiempoVida;		
			sOIDPerfil = dto.sOIDPerfil;		
			sDescripcion = dto.sDescripcion;		
			siIsPermanente = dto.siIsPermanente;		
		}
		
		public string sNombre	{
			get { return snombre; }
			set { snombre = value; }
		}		
		
		public string sApellidoPaterno	{
			get { return sapellidoPaterno; }
			set { sapellidoPaterno = value; }
		}		
		
		public string sApellidoMaterno	{
			get { return sapellidoMaterno; }
			set { sapellidoMaterno = value; }
		}
		
		public string sLogin	{
			get { return slogin; }
			set { slogin = value; }
		}
		
		public string sPwd	{
			get { return spwd; }
			set { spwd = value; }
		}
		
		public DateTime dTiempoVida	{
			get { return dtiempoVida; }
			set { dtiempoVida = value; }
		}
		
		/// <summary>
		/// Starts from the base text and appends each field followed by '|', so a name "Ana" adds
		/// "Ana|"; the lifetime uses the current culture's full date-and-time format.
		/// </summary>
		public override string ToString ()
		{
			string texto = "";
			texto += base.ToString();
			texto += this.sNombre + "|";
			texto += this.sApellidoPaterno + "|";
			texto += this.sApellidoMaterno + "|";
			texto += this.sLogin + "|";
			texto += this.sPwd + "|";
			texto += this.dTiempoVida + "|";
			return texto;
        }
        
	}
}
