/*
 * Extends the fingerprint record with an action code and display descriptions of the hand and
 * finger. The copy constructor lets the base copy the inherited fields and then takes the two
 * descriptions. ToString and StartNullDto each also call the base version so the inherited part is
 * handled there.
 */
using BELDETOR.Dto.Personal;

namespace BELDETOR.Dto.Personal
{
    public class PersonalHuellaDigitalExtendedDto : PersonalHuellaDigitalDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private short iaccionRegistro = 0;
        private string sdescMano = "";
        private string sdescDedo = "";
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public PersonalHuellaDigitalExtendedDto()
        {
        }

        /// <summary>
        /// base(dto) runs first, so the inherited values come from the base copy constructor before
        /// the two descriptions are assigned.
        /// </summary>
        public PersonalHuellaDigitalExtendedDto(PersonalHuellaDigitalExtendedDto dto)
            : base(dto)
        {
            sdescMano = dto.sdescMano;
            sdescDedo = dto.sdescDedo;
        }
        
        /*  PROPIEDADES  ------------------------------------------------------------------------------- */
        public short iAccionRegistro
        {
            get { return iaccionRegistro; }
            set { iaccionRegistro = value; }
        }
        public string sDescMano
        {
            get { return sdescMano; }
            set { sdescMano = value; }
        }
        public string sDescDedo
        {
            get { return sdescDedo; }
            set { sdescDedo = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            string sResultado = "";
            // The descriptions follow the base text, so they are the last two pipe-separated
            // fields.
            sResultado += base.ToString();
            sResultado += sDescMano + "|";
            sResultado += sDescDedo + "|";
            return sResultado;
        }
        public override void StartNullDto()
        {
            // Only the two description strings become null here, and the base override runs after
            // them for the inherited fields.
            sDescMano = null;
            sDescDedo = null;
            base.StartNullDto();
        }
    }
}
