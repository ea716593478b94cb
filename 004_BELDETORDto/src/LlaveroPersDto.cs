/*
 * Carries three strings, sOIDLlave, sOIDPersona and sLlave, as a data object that is built empty,
 * from the three values in that order, or as a field-by-field copy of another instance. All three
 * start as empty strings.
 */
namespace BELDETOR.Dto
{
	public class LlaveroPersDto: AbstractDto
	{
        private string soidLlave = "";
        private string soidPersona = "";
        private string sllave = "";

        public LlaveroPersDto() { }

        public LlaveroPersDto(string soidLlave, string soidPersona, string sllave)
        {
            this.soidLlave = soidLlave;
            this.soidPersona = soidPersona;
            this.sllave = sllave;
        }

        public LlaveroPersDto(LlaveroPersDto dto)
        {
            this.soidLlave = dto.soidLlave;
            this.soidPersona = dto.soidPersona;
            this.sllave = dto.sllave;
        }

        public string sOIDLlave
        {
            get { return this.soidLlave; }
            set { this.soidLlave = value;}
            
        }

        public string sOIDPersona
        {
            get { return this.soidPersona; }
            set { this.soidPersona = value; }
        }
        
        public string sLlave
        {
            get { return this.sllave; }
            set { this.sllave = value; }
        }

       /// <summary>
       /// Appends sOIDLlave, sOIDPersona and sLlave after the base text, each with a trailing pipe;
       /// values "k1", "p1" and "x" end the text with "k1|p1|x|".
       /// </summary>
       public override string ToString()
       {
          string str = "";
          str += base.ToString();
          str = str + this.sOIDLlave + "|";
          str = str + this.sOIDPersona + "|";
          return (str + this.sLlave + "|");
       }

    }
}
