/*
 * Holds one result row: an int total, a sala key and a gender string. It is a plain mutable
 * container with the usual constructors and setters. ToString writes the three values
 * pipe-separated after the base class text.
 */
namespace BELDETOR.Dto
{
    public class ConPoblaFinalReporteDto: AbstractDto
    {
        /// <summary>
        /// Defaults to 0, so a row that is never assigned a total reads as zero.
        /// </summary>
        private int itotal = 0;
        private string scveNumeroSala = "";
        private string sgenero = "";

        public ConPoblaFinalReporteDto()
        {
        }
        public ConPoblaFinalReporteDto(int itotal, string scveNumeroSala, string sgenero)
        {
            this.itotal = itotal;
            this.scveNumeroSala = scveNumeroSala;
            this.sgenero = sgenero;
        }
        /// <summary>
        /// Copies the three fields. A null argument throws NullReferenceException.
        /// </summary>
        public ConPoblaFinalReporteDto(ConPoblaFinalReporteDto dto)
        {
            itotal = dto.itotal;
            scveNumeroSala = dto.scveNumeroSala;
            sgenero = dto.sgenero;
        }

        public int iTotal
        {
            get
            {
                return itotal;
            }
            set
            {
                itotal = value;
            }
        }
        public string sCveNumeroSala
        {
            get
            {
                return scveNumeroSala;
            }
            set
            {
                scveNumeroSala = value;
            }
        }
        public string sGenero
        {
            get
            {
                return sgenero;
            }
            set
            {
                sgenero = value;
            }
        }

	public override string ToString()
	{
		// Total 12, sala "A" and gender "F" produce the base text followed by "12|A|F|".
		string SharpToString = "";
        SharpToString += base.ToString();
        SharpToString+= this.iTotal.ToString() + "|";
        SharpToString+= this.sCveNumeroSala + "|";
        SharpToString+= this.sGenero + "|";

		return SharpToString ;
	}
    }
}
