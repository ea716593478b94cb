namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase DTO de TipoVacuna.
    /// </summary>
    public class TipoVacunaDto : AbstractDto
    {
        #region Atributos

        /// <summary>
        /// Atributos del objeto DTO
        /// </summary>
        private int icveTipoVacuna = 0;
        private string sdescripcion = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por omisión.
        /// </summary>
        public TipoVacunaDto()
        {

        }

        /// <summary>
        /// Constructor por parámetros.
        /// </summary>
        /// <param name="icveTipoVacuna">Valor de Clave tipo de la vacuna(int).</param>
        /// <param name="sdescripcion">Valor de Descripcion de la vacuna(varchar).</param>
        public TipoVacunaDto(int icveTipoVacuna, string sdescripcion)
        {
            // The clave is an int and the description a string, so unlike the all-string catalogue
            // DTOs the compiler checks the argument order.
            this.icveTipoVacuna = icveTipoVacuna;
            this.sdescripcion = sdescripcion;
        }

        /// <summary>
        /// Constructor por copia.
        /// </summary>
        /// <param name="dto">Dto inicial.</param>
        public TipoVacunaDto(TipoVacunaDto dto)
        {
            // Value copy; the string is immutable.
            icveTipoVacuna = dto.icveTipoVacuna;
            sdescripcion = dto.sdescripcion;
        }

        #endregion

        #region Métodos
        /// <summary>
        /// Get y Set de los atributos del objeto.
        /// </summary>
        public int iCveTipoVacuna
        {
            get { return icveTipoVacuna; }
            set { icveTipoVacuna = value; }
        }
        public string sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        /// <summary>
        /// Appends clave then description, e.g. "5|D|" for clave 5 and description "D". A default
        /// instance gives "0||".
        /// </summary>
        public override string ToString()
        {
            var s = "";
            s += base.ToString();
            s = s + iCveTipoVacuna + "|";
            s = s + sDescripcion + "|";
            return s;
        }

        #endregion
    }
}
