/*
 * Adds delegation and locality description strings to the unit DTO and appends them after
 * base.ToString() in the pipe-delimited output.
 */
namespace BELDETOR.Dto.WebServices
{
    public class UnidadExtendedDto : UnidadDto
    {
        #region Atributos
        private string sdescripcionDelegacin = "";
        private string sdescripcionLocalidad = "";
        #endregion

        #region Constructores
        public UnidadExtendedDto()
            : base()
        {

        }

        public UnidadExtendedDto(UnidadExtendedDto dto)
            : base(dto)
        {
            this.sDescripcionLocalidad = dto.sDescripcionLocalidad;
            this.sDescripcionDelegacin = dto.sDescripcionDelegacin;
        }

        /// <summary>
        /// Builds from a plain UnidadDto: base(dto) copies the base state and both descriptions
        /// stay "". When the argument's static type is UnidadExtendedDto, C# picks the other
        /// overload, which also copies the descriptions.
        /// </summary>
        public UnidadExtendedDto(UnidadDto dto)
            : base(dto)
        {

        }
        #endregion

        #region Accesadores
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
        #endregion

        #region Métodos
        public override string ToString()
        {
            string sColumnas = "";
            // No separator is added after the base text, and each description is followed by "|".
            sColumnas += base.ToString();

            sColumnas += sDescripcionDelegacin + "|";
            sColumnas += sDescripcionLocalidad + "|";

            return sColumnas;
        }
        #endregion
    }
}
