/*
 * Holds a MotivoBaja key and its description, with empty, full-value and copy constructors and a
 * pipe-delimited ToString.
 */
using BELDETOR.Dto;

namespace BELDETOR.Dto
{
	public class MotivoBajaDto : AbstractDto { 
		private	string	sdescripcion =  "";
		private	string	scveMotivoBaja =  "";

		public MotivoBajaDto()
		{
		}

		/// <summary>
		/// Takes the description first and the key second, the same order ToString prints them;
		/// both strings are stored as given, null included.
		/// </summary>
		public MotivoBajaDto(string sdescripcion, string scveMotivoBaja)
		{
			this.sdescripcion = sdescripcion;
			this.scveMotivoBaja = scveMotivoBaja;
		}

		public MotivoBajaDto(MotivoBajaDto dto)
		{
			this.sdescripcion = dto.sdescripcion;
			this.scveMotivoBaja = dto.scveMotivoBaja;
		}
		
		public string sDescripcion	{
			get { return sdescripcion; }
			set { sdescripcion = value; }
		}
		
		public string sCveMotivoBaja	{
			get { return scveMotivoBaja; }
			set { scveMotivoBaja = value; }
		}
		
		public override string ToString ()
		{
			string texto = "";
			texto += base.ToString();
			texto += this.sDescripcion + "|";
			texto += this.sCveMotivoBaja + "|";
			return texto;
        }
        
	}
}
