namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase DTO de UnidadMedica.
    /// </summary>
    public class UnidadMedicaDto
    {
        #region Atributos

        /// <summary>
        /// Atributos del objeto DTO
        /// </summary>
        private string scveDelegacion = "";
        private string scveUnidadMedica = "";
        private string snombre = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por omisión.
        /// </summary>
        public UnidadMedicaDto()
        {
        }

        /// <summary>
        /// Constructor por parámetros.
        /// </summary>
        /// <param name="scveDelegacion">Valor de clave Delegacion(varchar).</param>
        /// <param name="scveUnidadMedica">Valor de Clave Unidad Medica(varchar).</param>
        /// <param name="snombre">Valor de Nombre(varchar).</param>
        public UnidadMedicaDto(string scveDelegacion, string scveUnidadMedica, string snombre)
        {
            // Order is delegación, unidad, nombre. All three are strings of one type, so a swapped
            // argument compiles silently.
            this.scveDelegacion = scveDelegacion;
            this.scveUnidadMedica = scveUnidadMedica;
            this.snombre = snombre;
        }

        /// <summary>
        /// Constructor por copia.
        /// </summary>
        /// <param name="dto">Dto inicial.</param>
        public UnidadMedicaDto(UnidadMedicaDto dto)
        {
            // Strings are immutable, so sharing the references gives an independent copy.
            scveDelegacion = dto.scveDelegacion;
            scveUnidadMedica = dto.scveUnidadMedica;
            snombre = dto.snombre;
        }

        #endregion

        #region Métodos

        /// <summary>
        /// Get y Set de los atributos del objeto.
        /// </summary>    
        public string sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }

        public string sCveUnidadMedica
        {
            get { return scveUnidadMedica; }
            set { scveUnidadMedica = value; }
        }

        public string sNombre
        {
            get { return snombre; }
            set { snombre = value; }
        }

        /// <summary>
        /// Método sobre escrito de ToString.
        /// </summary>
        /// <returns>Cadena de texto regresada</returns>
        public override string ToString()
        {
            var s = "";
            // This class does not derive from AbstractDto, so base.ToString() is
            // object.ToString(), which returns the full type name. The text therefore starts
            // "BELDETOR.Dto.UnidadMedicaDto", directly followed by the delegación clave.
            s += base.ToString();
            s = s + sCveDelegacion + "|";
            s = s + sCveUnidadMedica + "|";
            s = s + sNombre + "|";
            return s;
        }

        #endregion
    }
}
