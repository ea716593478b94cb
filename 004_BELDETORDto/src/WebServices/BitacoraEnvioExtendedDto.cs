/*
 * Adds a send status, an IN status string, an attendance folio and an attendance send date to
 * BitacoraEnviosDto, with a copy constructor chained to the base copy and a pipe-delimited
 * ToString.
 */
using System;

namespace BELDETOR.Dto.WebServices
{
	public class BitacoraEnvioExtendedDto : BitacoraEnviosDto {
		private int	iestatusEnvio = 0;
		private string	sestatusIN =  "";
		private string sfolioAsistencia = "";
		private DateTime dfechaEnvioAsistencia = DateTime.Now;

		public BitacoraEnvioExtendedDto()
		{
		}

		/// <summary>
		/// The base constructor copies the inherited state first; this body takes only
		/// iEstatusEnvio and sEstatusIN from dto, so sFolioAsistencia stays empty and
		/// dFechaEnvioAsistencia holds the construction time.
		/// </summary>
		public BitacoraEnvioExtendedDto(BitacoraEnvioExtendedDto dto)
			:base(dto)
		{
			iEstatusEnvio = dto.iestatusEnvio;
			sEstatusIN = dto.sestatusIN;
		}
		
		public int iEstatusEnvio	{
			get { return iestatusEnvio; }
			set { iestatusEnvio = value; }
		}
		
		public string sEstatusIN	{
			get { return sestatusIN; }
			set { sestatusIN = value; }
		}

		public string sFolioAsistencia
		{
			get { return sfolioAsistencia; }
			set { sfolioAsistencia = value; }
		}

		public DateTime dFechaEnvioAsistencia
		{
			get { return dfechaEnvioAsistencia; }
			set { dfechaEnvioAsistencia = value; }
		}
		

		public override string ToString ()
		{
			string texto = "";
			texto += base.ToString();
			texto += this.iEstatusEnvio + "|";
			texto += this.sEstatusIN + "|";
			// Calls ToString on the folio, so a null sFolioAsistencia makes this method throw
			// NullReferenceException; the send date below is rendered without its time.
			texto += this.sFolioAsistencia.ToString() + "|";
			texto += this.dFechaEnvioAsistencia.ToShortDateString().ToString() + "|";
			return texto;
		}
	}
}
