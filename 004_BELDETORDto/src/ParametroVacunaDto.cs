/*
 * Holds an integer vaccine-parameter key and its description, built empty, from both values or by
 * copy, and rendered as base text plus pipe-delimited fields.
 */
using BELDETOR.Dto;

namespace BELDETOR.Dto
{
	public class ParametroVacunaDto : AbstractDto {
		private	int	icveParametroVacuna =  0;
		private	string	sdescripcion =  "";

		public ParametroVacunaDto()
		{
		}

		public ParametroVacunaDto(int icveParametroVacuna, string sdescripcion)
		{
			this.icveParametroVacuna = icveParametroVacuna;
			this.sdescripcion = sdescripcion;
		}

		public ParametroVacunaDto(ParametroVacunaDto dto)
		{
			this.icveParametroVacuna = dto.icveParametroVacuna;
			this.sdescripcion = dto.sdescripcion;
		}
		
		public int iCveParametroVacuna	{
			get { return icveParametroVacuna; }
			set { icveParametroVacuna = value; }
		}
		
		public string sDescripcion	{
			get { return sdescripcion; }
			set { sdescripcion = value; }
		}

		/// <summary>
		/// Reads the backing fields directly, giving the same text as the plain properties; a
		/// default instance yields the base text followed by "0||".
		/// </summary>
		public override string ToString()
		{
			string texto = "";
			texto += base.ToString();
			texto += this.icveParametroVacuna + "|";
			texto += this.sdescripcion + "|";
			return texto;			
		}
	}
}
