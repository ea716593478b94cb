using System;

namespace BELDETOR.Dto.HuellaDigital
{							
    #region HDTurnoSalaDto
	/// <summary>
	/// Links a child's CURP to a shift and a room, along with their descriptions. There is no field
	/// constructor, so values are set through the properties. Strings start empty.
	/// </summary>
	public class HDTurnoSalaDto: AbstractDto
	{

		private String scurpNino					= "";
		private String scveturno				= "";
		private String scvenumeroSala				= "";
		private String sdescTurno				= "";
		private String sdescSala				= "";

		//Constructores
		
		public HDTurnoSalaDto(){}
		
        /// <summary>
        /// Copies the five fields declared here. dto must not be null.
        /// </summary>
        public HDTurnoSalaDto(HDTurnoSalaDto dto)
        {
			scurpNino							= dto.scurpNino;
			scveturno						= dto.scveturno;
			scvenumeroSala						= dto.scvenumeroSala;
			sdescTurno						= dto.sdescTurno;
			sdescSala						= dto.sdescSala;
		}

		// Methods
		
		///<summary>
        /// Gets  set scurpNino.
        /// </summary>
		public String sCURPNino 
		{ 
			get { return scurpNino; } 
			set { scurpNino = value; } 
		} 

		///<summary>
        /// Gets  set scveturno.
        /// </summary>
		public String sCveTurno 
		{ 
			get { return scveturno; } 
			set { scveturno = value; } 
		} 

		///<summary>
        /// Gets  set scvenumeroSala.
        /// </summary>
		public String sCveNumeroSala 
		{ 
			get { return scvenumeroSala; } 
			set { scvenumeroSala = value; } 
		} 

		///<summary>
        /// Gets  set sdescTurno.
        /// </summary>
		public String sDescTurno 
		{ 
			get { return sdescTurno; } 
			set { sdescTurno = value; } 
		} 

		///<summary>
        /// Gets  set sdescSala.
        /// </summary>
		public String sDescSala 
		{ 
			get { return sdescSala; } 
			set { sdescSala = value; } 
		} 

		/// <summary>
		/// Returns the data of the table HDTurnoSalaDto as text
		/// </summary>
		public override String ToString()
		{
			// Column order is CURP, shift key, room key, shift description, room description, each
			// followed by "|".
			String cadena = "";
				
			cadena += base.ToString();
			
			cadena += sCURPNino + "|";
			cadena += sCveTurno + "|";
			cadena += sCveNumeroSala + "|";
			cadena += sDescTurno + "|";
			cadena += sDescSala + "|";

			return cadena;
		}		
	}
    #endregion
}
