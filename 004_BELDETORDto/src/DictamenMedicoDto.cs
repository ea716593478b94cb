/*
 * Records a child's medical assessment: the CURP, the review date, weight and height indicator
 * keys, observations, and whether and when a re-evaluation is due. Values arrive through the full
 * constructor, the copy constructor or the setters. ToString appends them after the base text as
 * pipe-delimited fields.
 */
using System;
using BELDETOR.Dto;

namespace BELDETOR.Dto
{
	public class DictamenMedicoDto: AbstractDto
	{
		private	string	scurpNino =  "";
		private	DateTime	dfecharevisionmedica =  DateTime.Now;
		/// <summary>
		/// Starts as a Nullable holding 0, not as null, so HasValue is true until a caller assigns
		/// null through iCveIndPeso; icveindtalla behaves the same way.
		/// </summary>
		private	Nullable<short>	icveindpeso =  new Nullable<short>(0);
		private	Nullable<short>	icveindtalla =  new Nullable<short>(0);
		private	string	sobservaciones =  "";
		private	bool	brequiererevaloracion =  false;
		/// <summary>
		/// Defaults to the construction time with HasValue true, even though brequiererevaloracion
		/// starts false.
		/// </summary>
		private	Nullable<DateTime>	dfecharevaloracion =  new Nullable<DateTime>(DateTime.Now);

		public DictamenMedicoDto()
		{
		}


		/// <summary>
		/// Weight and height keys arrive as plain short and are wrapped, so this path always yields
		/// HasValue true for them; only dfecharevaloracion can come in as null.
		/// </summary>
		public DictamenMedicoDto(string scurpNino, DateTime dfecharevisionmedica, short icveindpeso, short icveindtalla, string sobservaciones, bool brequiererevaloracion, Nullable<DateTime> dfecharevaloracion)
		{
			this.scurpNino = scurpNino;
			this.dfecharevisionmedica = dfecharevisionmedica;
			this.icveindpeso = new Nullable<short>(icveindpeso);
			this.icveindtalla = new Nullable<short>(icveindtalla);
			this.sobservaciones = sobservaciones;
			this.brequiererevaloracion = brequiererevaloracion;
			this.dfecharevaloracion = dfecharevaloracion;
		}

		/// <summary>
		/// Nullable&lt;T&gt; is a struct, so the copy holds its own values; the two strings are
		/// shared references.
		/// </summary>
		public DictamenMedicoDto(DictamenMedicoDto dto)
		{
			this.scurpNino = dto.scurpNino;
			this.dfecharevisionmedica = dto.dfecharevisionmedica;
			this.icveindpeso = dto.icveindpeso;
			this.icveindtalla = dto.icveindtalla;
			this.sobservaciones = dto.sobservaciones;
			this.brequiererevaloracion = dto.brequiererevaloracion;
			this.dfecharevaloracion = dto.dfecharevaloracion;
		}
		
		public string sCURPNino	{
			get { return scurpNino; }
			set { scurpNino = value; }
		}
		
		public DateTime dFechaRevisionMedica	{
			get { return dfecharevisionmedica; }
			set { dfecharevisionmedica = value; }
		}
		
		public Nullable<short> iCveIndPeso	{
			get { return icveindpeso; }
			set { icveindpeso = value; }
		}
		
		public Nullable<short> iCveIndTalla	{
			get { return icveindtalla; }
			set { icveindtalla = value; }
		}
		
		public string sObservaciones	{
			get { return sobservaciones; }
			set { sobservaciones = value; }
		}
		
		public bool bRequiereRevaloracion	{
			get { return brequiererevaloracion; }
			set { brequiererevaloracion = value; }
		}
		
		public Nullable<DateTime> dFechaRevaloracion	{
			get { return dfecharevaloracion; }
			set { dfecharevaloracion = value; }
		}

		/// <summary>
		/// A null iCveIndPeso, iCveIndTalla or dFechaRevaloracion concatenates as an empty string,
		/// leaving an empty field between pipes; bRequiereRevaloracion prints as True or False.
		/// </summary>
		public override string ToString(){
			string texto = "";
			texto += base.ToString();
			texto += this.sCURPNino + "|";
			texto += this.dFechaRevisionMedica + "|";
			texto += this.iCveIndPeso + "|";
			texto += this.iCveIndTalla + "|";
			texto += this.sObservaciones + "|";	
			texto += this.bRequiereRevaloracion + "|";	
			texto += this.dFechaRevaloracion + "|";	
			return texto;
		}
	}
}
