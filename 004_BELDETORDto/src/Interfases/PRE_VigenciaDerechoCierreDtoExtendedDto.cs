/*
 * Extends PRE_VigenciaDerechoCierreDto with one room key, which is copied together with the base
 * fields and appended, pipe-terminated, after the base ToString text.
 */
using System;

namespace BELDETOR.Dto.Interfases
{
    #region PRE_VigenciaDerechoCierreDtoExtendedDto
	public class PRE_VigenciaDerechoCierreDtoExtendedDto : PRE_VigenciaDerechoCierreDto
	{
		/// <summary>
		/// Starts empty, so a default instance adds an empty column.
		/// </summary>
		private String scveNumeroSala="";
		
		public PRE_VigenciaDerechoCierreDtoExtendedDto(){}
		
		public PRE_VigenciaDerechoCierreDtoExtendedDto(PRE_VigenciaDerechoCierreDtoExtendedDto dto) : base(dto)
		{
			scveNumeroSala=dto.scveNumeroSala;
		}
		
		public String sCveNumeroSala 
		{ 
			get { return scveNumeroSala; } 
			set { scveNumeroSala = value; } 
		} 
		
		public override String ToString()
		{
			String cadena="";
				
			cadena+=base.ToString();
			
			cadena += sCveNumeroSala.ToString() + "|";
		
			return cadena;
		}		
	}
    #endregion
}
