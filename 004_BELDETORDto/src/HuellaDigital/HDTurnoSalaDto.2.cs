/*
 * Links a child's key to a shift key and a room number key, along with the shift and room
 * descriptions. Values come from setters or a copy constructor, and ToString writes the base text
 * followed by the five values, each ending in '|'.
 */
using System;

namespace BELDETOR.Dto.HuellaDigital
{
	public class HDTurnoSalaDto : AbstractDto
	{
        private string scurpNino = "";
        private string scveturno = "";
        private string scvenumeroSala = "";
        private string sdescTurno = "";
        private string sdescSala = "";

        public HDTurnoSalaDto()
		    {}
		
		    /// <summary>
		    /// Copies all five fields. The copy does not call a base copy constructor, so inherited
		    /// state starts at the base defaults.
		    /// </summary>
		    public HDTurnoSalaDto(HDTurnoSalaDto dto)
		    {
            this.scurpNino          = dto.scurpNino;
            this.scveturno          = dto.scveturno;
            this.scvenumeroSala     = dto.scvenumeroSala;
            this.sdescTurno         = dto.sdescTurno;
            this.sdescSala          = dto.sdescSala;
		    }

        public String sCURPNino
        {
            get { return scurpNino; }
            set { this.scurpNino = value; }
        }
        public String sCveTurno
        {
            get { return scveturno; }
            set { this.scveturno = value; }
        }
        public String sCveNumeroSala
        {
            get { return scvenumeroSala; }
            set { this.scvenumeroSala = value; }
        }
        public String sDescTurno
        {
            get { return sdescTurno; }
            set { this.sdescTurno = value; }
        }
        public String sDescSala
        {
            get { return sdescSala; }
            set { this.sdescSala = value; }
        }
        /// <summary>
        /// With every field left empty, this class's part is "|||||", since each empty or null
        /// string still gets its separator.
        /// </summary>
        public override string ToString()
		    {
			    String sSalida = "";
          sSalida = sSalida + base.ToString();
          sSalida = sSalida + this.sCURPNino + "|";
          sSalida = sSalida + this.sCveTurno + "|";
          sSalida = sSalida + this.sCveNumeroSala + "|";
          sSalida = sSalida + this.sDescTurno + "|";
          sSalida = sSalida + this.sDescSala + "|";
			    return sSalida;
		    }
    }
}
