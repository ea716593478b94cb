/*
 * Pairs a vaccine key with a vaccine-parameter key and an integer value, with an all-values
 * constructor, a copy constructor and a pipe-delimited ToString.
 */
using System;

namespace BELDETOR.Dto
{
	public class ConfigVacunaTipoDto : AbstractDto {
		private string	scveVacuna =  "";
		private string	scveParametroVacuna =  "";
		/// <summary>
		/// Starts at 0 while both keys start empty, so a default instance prints as the base text
		/// followed by "||0|".
		/// </summary>
		private Int32	ivalor =  0;

		public ConfigVacunaTipoDto()
		{
		}

		public ConfigVacunaTipoDto(string scveVacuna, string scveParametroVacuna, Int32 ivalor)
		{
			this.scveVacuna = scveVacuna;
			this.scveParametroVacuna = scveParametroVacuna;
			this.ivalor = ivalor;
		}

		/// <summary>
		/// Reads dto's private fields directly, which the same class may do; exactly these three
		/// fields are copied.
		/// </summary>
		public ConfigVacunaTipoDto(ConfigVacunaTipoDto dto)
		{
			this.scveVacuna = dto.scveVacuna;
			this.scveParametroVacuna = dto.scveParametroVacuna;
			this.ivalor = dto.ivalor;
		}
		
		public string sCveVacuna	{
			get { return scveVacuna; }
			set { scveVacuna = value; }
		}
		
		public string sCveParametroVacuna	{
			get { return scveParametroVacuna; }
			set { scveParametroVacuna = value; }
		}
		
		public Int32 iValor	{
			get { return ivalor; }
			set { ivalor = value; }
		}

		public override string ToString()
		{
			string texto = "";
			texto += base.ToString();
			texto += this.sCveVacuna + "|";
			texto += this.sCveParametroVacuna + "|";
			texto += this.iValor + "|";
			return texto;
		}
	}
}
