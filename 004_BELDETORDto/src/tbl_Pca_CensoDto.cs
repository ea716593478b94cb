/*
 * Holds a census key with creation, start and end dates, offered through empty, full-value and
 * copy constructors and a pipe-delimited ToString.
 */
using System;

namespace BELDETOR.Dto
{
	public class tbl_Pca_CensoDto: AbstractDto {
		private int	icvecenso =  0;
		/// <summary>
		/// Each date reads DateTime.Now separately when the instance is created; nothing here
		/// enforces that the start date comes before the end date.
		/// </summary>
		private DateTime	dfechacreacion = DateTime.Now;
		private DateTime	dfechainicio = DateTime.Now;
		private DateTime	dfechafin = DateTime.Now;

		public tbl_Pca_CensoDto()
		{
		}

		public tbl_Pca_CensoDto(int icvecenso, DateTime dfechacreacion, DateTime dfechainicio, DateTime dfechafin)
		{
			this.icvecenso = icvecenso;
			this.dfechacreacion = dfechacreacion;
			this.dfechainicio = dfechainicio;
			this.dfechafin = dfechafin;
		}

		/// <summary>
		/// Copies all four fields from dto; a null dto throws NullReferenceException.
		/// </summary>
		public tbl_Pca_CensoDto(tbl_Pca_CensoDto dto)		{
			this.icvecenso = dto.icvecenso;
			this.dfechacreacion = dto.dfechacreacion;
			this.dfechainicio = dto.dfechainicio;
			this.dfechafin = dto.dfechafin;
		}
		
		public int icveCenso	{
			get { return icvecenso; }
			set { icvecenso = value; }
		}
		
		public DateTime dFechaCreacion	{
			get { return dfechacreacion; }
			set { dfechacreacion = value; }
		}
		
		public DateTime dFechaInicio	{
			get { return dfechainicio; }
			set { dfechainicio = value; }
		}
		
		public DateTime dFechaFin	{
			get { return dfechafin; }
			set { dfechafin = value; }
		}

		public override string ToString ()
		{
			string texto = "";
			// Unlike the other types in this set, a '|' follows the base text directly, and each
			// date is cut to its short form, dropping the time of day.
			texto = base.ToString() + "|";
			texto = texto + this.icvecenso + "|";
			texto = texto + this.dfechacreacion.ToShortDateString() + "|";
			texto = texto + this.dfechainicio.ToShortDateString() + "|";
			texto = texto + this.dfechafin.ToShortDateString() + "|";				
			return texto;
		}
	}
}
