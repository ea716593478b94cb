/*
 * Adds delegation and locality description strings to UnidadDto and appends them to the base
 * ToString output. The two copy constructors keep different things. One copies both descriptions
 * from another extended instance, and the other takes only the UnidadDto part and leaves the
 * descriptions empty.
 */
using BELDETOR.Dto;


namespace BELDETOR.Dto.WebServices
{
    public class UnidadExtendedDto : UnidadDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private string sdescripcionDelegacin = "";
        private string sdescripcionLocalidad = "";

        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public UnidadExtendedDto()
        {
        }

        /// <summary>
        /// When the argument's static type is UnidadExtendedDto this overload is chosen and the
        /// descriptions are kept. An extended object passed through a UnidadDto reference goes to
        /// the other overload and loses them.
        /// </summary>
        public UnidadExtendedDto(UnidadExtendedDto dto) : base(dto)
        {
            this.sDescripcionLocalidad = dto.sDescripcionLocalidad;
            this.sDescripcionDelegacin = dto.sDescripcionDelegacin;
        }

        /// <summary>
        /// The descriptions stay at their initial empty strings.
        /// </summary>
        public UnidadExtendedDto(UnidadDto dto)
            : base(dto)
        {
        }

        /*  PROPIEDADES  ------------------------------------------------------------------------------- */  
        public string sDescripcionDelegacin
        {
            get { return sdescripcionDelegacin; }
            set { sdescripcionDelegacin = value; }
        }
        public string sDescripcionLocalidad
        {
            get { return sdescripcionLocalidad; }
            set { sdescripcionLocalidad = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            // The delegation description comes before the locality description, each followed by
            // "|".
            string sResultado = "";
            sResultado += base.ToString();
            sResultado += sDescripcionDelegacin + "|";
            sResultado += sDescripcionLocalidad + "|";
            return sResultado;
        }
    }
}
