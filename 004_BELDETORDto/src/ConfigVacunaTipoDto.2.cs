/*
 * Associates a vaccine key and a parameter key with one int value, iValor, in three mutable
 * fields. It has the usual constructors, unchecked setters and a pipe-separated ToString.
 */
namespace BELDETOR.Dto
{
    public class ConfigVacunaTipoDto : AbstractDto
    {
        private string scveVacuna = "";
        private string scveParametroVacuna = "";
        private int ivalor = 0;

        public ConfigVacunaTipoDto()
        {
        }
        /// <summary>
        /// Stores the arguments unchanged, and null keys stay null.
        /// </summary>
        public ConfigVacunaTipoDto(string scveVacuna, string scveParametroVacuna, int ivalor)
        {
            this.scveVacuna = scveVacuna;
            this.scveParametroVacuna = scveParametroVacuna;
            this.ivalor = ivalor;
        }
        /// <summary>
        /// Copies the three fields. A null argument throws NullReferenceException.
        /// </summary>
        public ConfigVacunaTipoDto(ConfigVacunaTipoDto dto)
        {
            scveVacuna = dto.scveVacuna;
            scveParametroVacuna = dto.scveParametroVacuna;
            ivalor = dto.ivalor;
        }

        public string sCveVacuna
        {
            get
            {
                return scveVacuna;
            }
            set
            {
                scveVacuna = value;
            }
        }
        public string sCveParametroVacuna
        {
            get
            {
                return scveParametroVacuna;
            }
            set
            {
                scveParametroVacuna = value;
            }
        }
        public int iValor
        {
            get
            {
                return ivalor;
            }
            set
            {
                ivalor = value;
            }
        }

	public override string ToString()
	{
		// Vaccine key "V1", parameter "P" and value 3 produce the base text plus "V1|P|3|".
		string SharpToString = "";
        SharpToString += base.ToString();
        SharpToString+= this.sCveVacuna + "|";
        SharpToString+= this.sCveParametroVacuna + "|";
        SharpToString+= this.iValor.ToString() + "|";

		return SharpToString ;
	}
                    
    }
}
