/*
 * Carries one vaccination-card entry between layers as a property bag derived from AbstractDto:
 * three string keys, two nullable dates, free-text observations and two nullable integer keys.
 * Objects come from the empty, full-value or copy constructor. ToString flattens them into a
 * pipe-delimited line after the base text, and StartNullDto overrides the base hook to clear every
 * value to null.
 */
namespace BELDETOR.Dto
{
    using System;

    

    public class Class1
    {
    }

	public class CartillaVacunacionDto: AbstractDto
	{
		#region Atributos
        /// <summary>
        /// A new instance starts with empty strings, with both dates set to the moment of
        /// construction rather than null, and with zero for both keys. StartNullDto is what turns
        /// these into nulls.
        /// </summary>
        private string scurpNino =  "";
		private string scveVacuna =  "";
		private string scveDosis =  "";
		private DateTime? dfechaProg = DateTime.Now;
		private DateTime? dfechaAplic = DateTime.Now;
		private string sobservaciones =  "";
		private int? icveEsquemaVacunacion = 0;
		private int? icveTipoAplicacionDosis = 0;
		#endregion

		#region Constructores
		public CartillaVacunacionDto()
		{ 
	
		}


		/// <summary>
		/// The date and integer parameters are non-nullable and convert implicitly into the
		/// nullable fields, so this constructor can never leave a date or key null.
		/// </summary>
		public CartillaVacunacionDto( string scurpNino,  
		string scveVacuna,  
		string scveDosis,  
		DateTime dfechaProg,  
		DateTime dfechaAplic,  
		string sobservaciones,  
		int icveEsquemaVacunacion,  
		int icveTipoAplicacionDosis)
		{
			this.scurpNino = scurpNino;
			this.scveVacuna = scveVacuna;
			this.scveDosis = scveDosis;
			this.dfechaProg = dfechaProg;
			this.dfechaAplic = dfechaAplic;
			this.sobservaciones = sobservaciones;
			this.icveEsquemaVacunacion = icveEsquemaVacunacion;
			this.icveTipoAplicacionDosis = icveTipoAplicacionDosis;
		}


		/// <summary>
		/// Reads the source's private fields directly; a null dto throws NullReferenceException
		/// before anything is assigned.
		/// </summary>
		public CartillaVacunacionDto( CartillaVacunacionDto dto)
		{						
			this.scurpNino = dto.scurpNino;
			this.scveVacuna = dto.scveVacuna;
			this.scveDosis = dto.scveDosis;
			this.dfechaProg = dto.dfechaProg;
			this.dfechaAplic = dto.dfechaAplic;
			this.sobservaciones = dto.sobservaciones;
			this.icveEsquemaVacunacion = dto.icveEsquemaVacunacion;
			this.icveTipoAplicacionDosis = dto.icveTipoAplicacionDosis;
		}

		#endregion

		#region Accesadores
		public string sCURPNino
		{
			set{ scurpNino = value; }  
			get{ return scurpNino;}
		}
		public string sCveVacuna
		{
			set{ scveVacuna = value; }  
			get{ return scveVacuna;}
		}
		public string sCveDosis
		{
			set{ scveDosis = value; }  
			get{ return scveDosis;}
		}
		public DateTime? dFechaProg
		{
			set{ dfechaProg = value; }  
			get{ return dfechaProg;}
		}
		public DateTime? dFechaAplic
		{
			set{ dfechaAplic = value; }  
			get{ return dfechaAplic;}
		}
		public string sObservaciones
		{
			set{ sobservaciones = value; }  
			get{ return sobservaciones;}
		}
		public int? iCveEsquemaVacunacion
		{
			set{ icveEsquemaVacunacion = value; }  
			get{ return icveEsquemaVacunacion;}
		}
		public int? iCveTipoAplicacionDosis
		{
			set{ icveTipoAplicacionDosis = value; }  
			get{ return icveTipoAplicacionDosis;}
		}
		#endregion
		/// <summary>
		/// Each of the eight values is followed by a pipe after the base text. Null strings and
		/// null nullables concatenate as nothing, so a cleared dFechaAplic leaves two adjacent
		/// pipes. Dates use the current culture's default format.
		/// </summary>
		public override string ToString()
		{
			string salida = "";
			salida += base.ToString();
			salida = salida + this.sCURPNino + "|";
			salida = salida + this.sCveVacuna + "|";
			salida = salida + this.sCveDosis + "|";
			salida = salida + this.dFechaProg + "|";
			salida = salida + this.dFechaAplic + "|";
			salida = salida + this.sObservaciones + "|";
			salida = salida + this.iCveEsquemaVacunacion + "|";
			salida = salida + this.iCveTipoAplicacionDosis + "|";
			return salida;
		}

        public override void StartNullDto()
        {
            this.sCURPNino = default(string);
	        this.sCveVacuna = default(string);
            this.sCveDosis = default(string);
            this.dFechaProg = default(DateTime?);
            this.dFechaAplic = default(DateTime?);
            this.sObservaciones = default(string);
            this.iCveEsquemaVacunacion = default(int?);
            this.iCveTipoAplicacionDosis = default(int?);
        }
	}
}
