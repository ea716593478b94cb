namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase DTO de ModalidadAseguramiento.
    /// </summary>
    public class ModalidadAseguramientoDto : AbstractDto
    {
        #region Atributos

        /// <summary>
        /// Atributos del objeto DTO
        /// </summary>
        private string sdescripcion = "";
        private string scveModalidad = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por omisión.
        /// </summary>
        public ModalidadAseguramientoDto()
        {
        }

        /// <summary>
        /// Constructor por parámetros.
        /// </summary>
        /// <param name="sdescripcion">Valor de la Descripcion de la Modalidad(varchar).</param>
        /// <param name="scveModalidad">Valor de la Clave de la Modalidad(varchar).</param>
        public ModalidadAseguramientoDto(string sdescripcion, string scveModalidad)
        {
            // Description precedes clave, matching EstadoCivilDto and MovimientoSINDODto. Swapped
            // string arguments compile without error.
            this.sdescripcion = sdescripcion;
            this.scveModalidad = scveModalidad;
        }

        /// <summary>
        /// Constructor por copia.
        /// </summary>
        /// <param name="dto">Dto inicial.</param>
        public ModalidadAseguramientoDto(ModalidadAseguramientoDto dto)
        {
            // Strings are immutable, so assigning the references yields an independent copy.
            sdescripcion = dto.sdescripcion;
            scveModalidad = dto.scveModalidad;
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

        public string sCveModalidad
        {
            get { return scveModalidad; }
            set { scveModalidad = value; }
        }
        /// <summary>
        /// Appends description then clave to the base text, e.g. "D|C|". A default instance adds
        /// "||", since both fields start empty.
        /// </summary>
        public override string ToString()
        {
            var s = "";
            s += base.ToString();
            s = s + sDescripcion + "|";
            s = s + sCveModalidad + "|";
            return s;
        }

        #endregion
    }
}
