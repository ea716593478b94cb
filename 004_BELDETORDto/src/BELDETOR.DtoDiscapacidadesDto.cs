namespace BELDETOR.Dto
{
    /// <summary>
    /// Catalogue entry for a disability, identified by its own key together with its group key.
    /// </summary>
    public class DiscapacidadesDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla discapacidades de BD
        private string scveDiscapacidad = "";
        private string scveGrupoDiscapacidad = "";
        private string sdescripcion = "";
        #endregion

        #region Constructores

        public DiscapacidadesDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="cveDiscapacidad">sCveDiscapacidad</param>
        /// <param name="cveGrupoDiscapacidad">sCveGrupoDiscapacidad</param>
        /// <param name="descripcion">Descripcion</param>
        public DiscapacidadesDto(string cveDiscapacidad, string cveGrupoDiscapacidad, string descripcion)
        {
            // Stores the values through the properties without checks; null arguments stay null.
            this.sCveDiscapacidad = cveDiscapacidad;
            this.sCveGrupoDiscapacidad = cveGrupoDiscapacidad;
            this.sDescripcion = descripcion;
        }

        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto DiscapacidadesDto a clonar</param>
        public DiscapacidadesDto(DiscapacidadesDto dto)
        {
            // Copy constructor; reads the source's properties, so a null dto throws
            // NullReferenceException.
            this.sCveDiscapacidad = dto.sCveDiscapacidad;
            this.sCveGrupoDiscapacidad = dto.sCveGrupoDiscapacidad;
            this.sDescripcion = dto.sDescripcion;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// Campo que se usa para almacenar la clave de la discapacidad
        /// </summary>
        public string sCveDiscapacidad
        {
            get { return this.scveDiscapacidad; }
            set { this.scveDiscapacidad = value; }
        }

        /// <summary>
        /// Campo que se usa para almacenar la clave del grupo al que pertenece la discapacidad
        /// </summary>
        public string sCveGrupoDiscapacidad
        {
            get { return this.scveGrupoDiscapacidad; }
            set { this.scveGrupoDiscapacidad = value; }
        }

        /// <summary>
        /// Campo que se usa para almacenar la dercipción  de la discapacidad
        /// </summary>
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
        #endregion    
    }
}
