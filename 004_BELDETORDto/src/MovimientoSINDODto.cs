namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase DTO de MovimientoSINDO.
    /// </summary>
    public class MovimientoSINDODto : AbstractDto
    {
        #region Atributos

        /// <summary>
        /// Atributos del objeto DTO
        /// </summary>
        private string sdescripcion = "";
        private string scveMovimiento = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por omisión.
        /// </summary>
        public MovimientoSINDODto()
        {

        }

        /// <summary>
        /// Constructor por parámetros.
        /// </summary>
        /// <param name="sdescripcion">Valor de Descripcion del movimiento(varchar).</param>
        /// <param name="scveMovimiento">Valor de Clave del movimiento(varchar).</param>
        public MovimientoSINDODto(string sdescripcion, string scveMovimiento)
        {
            // Description first, clave second. Both are strings, so swapped arguments compile
            // without error.
            this.sdescripcion = sdescripcion;
            this.scveMovimiento = scveMovimiento;
        }

        /// <summary>
        /// Constructor por copia.
        /// </summary>
        /// <param name="dto">Dto inicial.</param>
        public MovimientoSINDODto(MovimientoSINDODto dto)
        {
            // Copying the string references is enough for an independent copy, because strings are
            // immutable.
            sdescripcion = dto.sdescripcion;
            scveMovimiento = dto.scveMovimiento;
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
        public string sCveMovimiento
        {
            get { return scveMovimiento; }
            set { scveMovimiento = value; }
        }

        /// <summary>
        /// The tail is description then clave, e.g. "D|C|".
        /// </summary>
        public override string ToString()
        {
            var s = "";
            s += base.ToString();
            s = s + sDescripcion + "|";
            // Reads the field directly rather than sCveMovimiento. The property only returns the
            // field, so the output is the same.
            s = s + scveMovimiento + "|";
            return s;
        }

        #endregion
    }
}
