namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase DTO de EstadoCivil.
    /// </summary>
    public class EstadoCivilDto : AbstractDto
    {
        #region Atributos

        /// <summary>
        ///		Columnas de la base de datos sus datos
        /// </summary>
        private string sdescripcion = "";
        private string scveEstadoCivil = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por omisión.
        /// </summary>
        public EstadoCivilDto()
        {
        }

        /// <summary>
        /// Constructor por parámetros.
        /// </summary>
        /// <param name="sdescripcion">Valor de la Descripcion del estado civil(varchar).</param>
        /// <param name="scveEstadoCivil">Valor de la Clave del estado civil(varchar).</param>
        public EstadoCivilDto(string sdescripcion, string scveEstadoCivil)
        {
            // Description comes first and clave second. Both are strings, so swapped arguments
            // compile without error.
            this.sdescripcion = sdescripcion;
            this.scveEstadoCivil = scveEstadoCivil;
        }

        /// <summary>
        /// Constructor por copia.
        /// </summary>
        /// <param name="dto">Dto inicial.</param>
        public EstadoCivilDto(EstadoCivilDto dto)
        {
            // Strings are immutable, so copying the references is enough for an independent copy.
            sdescripcion = dto.sdescripcion;
            scveEstadoCivil = dto.scveEstadoCivil;
        }

        #endregion

        #region Métodos

        /// <summary>
        /// Get y Set de los atributos del objeto.
        /// </summary>
        public string sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }
        public string sCveEstadoCivil
        {
            get { return scveEstadoCivil; }
            set { scveEstadoCivil = value; }
        }

        /// <summary>
        /// Appends description then clave to the base text, e.g. "D|C|" for sDescripcion "D" and
        /// sCveEstadoCivil "C". Null values give empty segments.
        /// </summary>
        public override string ToString()
        {
            var s = "";
            s += base.ToString();
            s = s + sDescripcion + "|";
            s = s + sCveEstadoCivil + "|";
            return s;
        }
        #endregion
    }
}
