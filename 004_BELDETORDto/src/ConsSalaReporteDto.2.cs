/*
 * Holds one listing row: a description, a name, the string sExpr1, a sala key and an int capacity.
 * The type only stores these values and prints them. Every setter accepts anything, including null
 * strings and a negative capacity. ToString joins the five values with pipes after the base class
 * text.
 */
namespace BELDETOR.Dto
{
    public class ConsSalaReporteDto: AbstractDto
    {
        private string sdescripcion = "";
        private string snombre = "";
        private string sexpr1 = "";
        private string scveNumeroSala = "";
        /// <summary>
        /// Defaults to 0, so a row that is never assigned a capacity reads as zero.
        /// </summary>
        private int icapacidad = 0;


        public ConsSalaReporteDto()
        {
        }
        /// <summary>
        /// Stores the arguments in the order sdescripcion, snombre, sexpr1, scveNumeroSala,
        /// icapacidad. Four of them share the string type, so swapping two at a call site still
        /// compiles.
        /// </summary>
        public ConsSalaReporteDto(string sdescripcion, string snombre, string sexpr1, string scveNumeroSala, int icapacidad)
        {
            this.sdescripcion = sdescripcion;
            this.snombre = snombre;
            this.sexpr1 = sexpr1;
            this.scveNumeroSala = scveNumeroSala;
            this.icapacidad = icapacidad;
        }
        /// <summary>
        /// Copies the five fields. A null argument throws NullReferenceException.
        /// </summary>
        public ConsSalaReporteDto(ConsSalaReporteDto dto)
        {
            sdescripcion = dto.sdescripcion;
            snombre = dto.snombre;
            sexpr1 = dto.sexpr1;
            scveNumeroSala = dto.scveNumeroSala;
            icapacidad = dto.icapacidad;
        }

        public string sDescripcion
        {
            get
            {
                return sdescripcion;
            }
            set
            {
                sdescripcion = value;
            }
        }
        public string sNombre
        {
            get
            {
                return snombre;
            }
            set
            {
                snombre = value;
            }
        }
        public string sExpr1
        {
            get
            {
                return sexpr1;
            }
            set
            {
                sexpr1 = value;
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
        public int iCapacidad
        {
            get
            {
                return icapacidad;
            }
            set
            {
                icapacidad = value;
            }
        }

	public override string ToString()
	{
		// Renders five pipe-terminated values. For example, capacity 20 with all strings empty
		// gives the base text plus "||||20|".
		string SharpToString = "";
        SharpToString += base.ToString();
        SharpToString+= this.sDescripcion + "|";
        SharpToString+= this.sNombre + "|";
        SharpToString+= this.sExpr1 + "|";
        SharpToString+= this.sCveNumeroSala + "|";
        SharpToString+= this.iCapacidad.ToString() + "|";

		return SharpToString ;
	}
                        
    }
}
