/*
 * Pairs a sala key with the int iExp1 in a mutable object with a two-argument constructor, a copy
 * constructor and a pipe-separated ToString.
 */
namespace BELDETOR.Dto
{
    public class ConsTotalPoblaReporteDto : AbstractDto
    {
        private string scveNumeroSala = "";
        private int iexp1 = 0;

        public ConsTotalPoblaReporteDto()
        {
        }
        public ConsTotalPoblaReporteDto(string scveNumeroSala, int iexp1)
        {
            this.scveNumeroSala = scveNumeroSala;
            this.iexp1 = iexp1;
        }
        /// <summary>
        /// Copies both fields. A null argument throws NullReferenceException.
        /// </summary>
        public ConsTotalPoblaReporteDto(ConsTotalPoblaReporteDto dto)
        {
            scveNumeroSala = dto.scveNumeroSala;
            iexp1 = dto.iexp1;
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
        public int iExp1
        {
            get
            {
                return iexp1;
            }
            set
            {
                iexp1 = value;
            }
        }

	public override string ToString()
	{
		// Key "S1" with iExp1 7 gives the base text plus "S1|7|".
		string SharpToString = "";
        SharpToString += base.ToString();
        SharpToString+= this.sCveNumeroSala + "|";
        SharpToString+= this.iExp1.ToString() + "|";

		return SharpToString ;
	}
                  
    }
}
