/*
 * Holds a closing-log record (id, closing date, month text and status flag) as an AbstractDto,
 * with a copy constructor and a pipe-delimited ToString.
 */
using System;

namespace BELDETOR.Dto
{
	public class BitacoraCierreDto : AbstractDto
	{
		private int iid = 0;		
		/// <summary>
		/// Defaults to the time the object is created, not a fixed date.
		/// </summary>
		private DateTime dfechacierre = DateTime.Now;		
		private string smescierre = "";		
		private bool bestatus;

		public BitacoraCierreDto()
		{
		}

		public BitacoraCierreDto(int iid, DateTime dfechacierre, string smescierre, bool bestatus)
		{
			this.iid = iid;			
			this.dfechacierre = dfechacierre;			
			this.smescierre = smescierre;
			this.bestatus = bestatus;
		}

		/// <summary>
		/// Copies each field from dto; a null dto throws NullReferenceException.
		/// </summary>
		public BitacoraCierreDto(BitacoraCierreDto dto)
		{
			iid = dto.iid;			
			dfechacierre = dto.dfechacierre;			
			smescierre = dto.smescierre;
			bestatus = dto.bestatus;
		}

		public int iID
		{
			get { return iid; }
			set { iid = value; }
		}		
		
		public DateTime dFechaCierre
		{
			get { return dfechacierre; }
			set { dfechacierre = value; }
		}		
		
		public string sMesCierre
		{
			get { return smescierre; }
			set { smescierre = value; }
		}

		public bool bEstatus
		{
			get { return bestatus; }
			set { bestatus = value; }
		}

		/// <summary>
		/// Appends each value after the base text with a trailing "|", e.g.
		/// "...5|&lt;date&gt;|&lt;month&gt;|True|"; the date follows the current culture format.
		/// </summary>
		public override String ToString () {

			String s = "";
			s += base.ToString();
			s += iID + "|";
			s += dFechaCierre + "|";
			s += sMesCierre + "|";
			s += bEstatus + "|";
			return (s);
		}
	}
}
